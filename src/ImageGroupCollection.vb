Imports System.Threading.Tasks

''' <summary>
''' Each entry is a group head. AddImage either attaches a file to a matching group or starts a new
''' group with it.
''' </summary>
Public Class ImageGroupCollection
  Inherits List(Of ImageGroup)

  Public Sub New(ByVal tests As IImageTest())
    Me._tests = tests
  End Sub

  Private _tests As IImageTest()

  Public Function AddImage(ByVal newGroup As ImageGroup) As Boolean
    Dim foundDupe = False
    Dim testGroup = Sub(item As ImageGroup, state As ParallelLoopState, index As Long)
      ' Tests run in array order, and the first one that passes ends the check for this group.
      For Each test In _tests
        If test.Test(item, newGroup) Then
          ' Groups tested at the same time can both match; the file joins only one of them.
          SyncLock newGroup
            If Not foundDupe Then
              item.HasDupes = True
              item.Duplicates.Add(newGroup.FileData)
            End If
            foundDupe = True
          End SyncLock
          Exit For
        End If
      Next

      If foundDupe Then state.Stop()
    End Sub
    Parallel.ForEach(Me.Where(Function(x) Not x.HasDupes), testGroup)

    ' Groups that already hold dupes are scanned only when no group without dupes matched.
    If Not foundDupe Then
      'we only need to check against dupes that have previous dupes
      Parallel.ForEach(Me.Where(Function(x) x.HasDupes), testGroup)
    End If


    ' Returns True only when the file became the head of a new group.
    If Not foundDupe Then
      Me.Add(newGroup)
      Return True
    End If
    Return False
  End Function
End Class
