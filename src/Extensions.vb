Imports System.Runtime.CompilerServices

Public Module Extensions
  ''' <summary>
  ''' Applies ifTrue or ifFalse to source, so a chain of calls can choose each step by a condition.
  ''' </summary>
  <Extension()>
  Public Function IfThenElse(Of T, TResult)(source As T, condition As Boolean, ifTrue As Func(Of T, TResult), ifFalse As Func(Of T, TResult)) As TResult
    Return If(condition, ifTrue(source), ifFalse(source))
  End Function
End Module
