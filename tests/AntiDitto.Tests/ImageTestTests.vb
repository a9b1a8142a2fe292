''' <summary>
''' The rules that finding duplicates rests on: each test type's pass and fail, how
''' ImageGroupCollection.AddImage groups files, and a file that is no image.
''' </summary>
Public Class ImageTestTests
  Inherits TestSupport

  ''' <summary>
  ''' Every test works on ImageGroups; this builds a one-file group from a path.
  ''' </summary>
  Private Function Group(file As String) As ImageGroup
    Return New ImageGroup(New FileInfo(file))
  End Function

  <Fact>
  Public Sub ExactComparePassesOnlyForTheSameBytes()
    Dim a = MakeImage("a.png", "red-blue")
    File.Copy(a, "a_copy.png")
    ' Same pixels saved as BMP, so the bytes differ and Exact Compare fails.
    Dim samePixels = MakeImage("a.bmp", "red-blue")

    Assert.True(New TestExact().Test(Group(a), Group("a_copy.png")))
    Assert.False(New TestExact().Test(Group(a), Group(samePixels)))
  End Sub

  <Fact>
  Public Sub VisualComparePassesForSamePixelsAndFailsForAColourChange()
    Dim a = Group(MakeImage("a.png", "red-blue"))

    Assert.True(New TestVisualCompare(0.002).Test(a, Group(MakeImage("a.bmp", "red-blue"))))
    ' Grayscale removes the colour, which is beyond a 0.002 visual tolerance.
    Assert.False(New TestVisualCompare(0.002).Test(a, Group(MakeImage("gray.png", "red-blue", Sub(img) img.Grayscale()))))
  End Sub

  <Fact>
  Public Sub ColorlessComparePassesForAGreyCopyAndFailsForAnotherImage()
    Dim a = Group(MakeImage("a.png", "red-blue"))

    Assert.True(New TestColorlessCompare(0.005).Test(a, Group(MakeImage("gray.png", "red-blue", Sub(img) img.Grayscale()))))
    ' A different, flipped image still fails once colour is ignored.
    Assert.False(New TestColorlessCompare(0.005).Test(a, Group(MakeImage("b.png", "green-black", Sub(img) img.Flip()))))
  End Sub

  <Fact>
  Public Sub ThresholdComparePassesWhenImagesAgreeAtThePercent()
    Dim bw = Group(MakeImage("bw.png", "white-white"))
    ' Multiplying every RGB channel by 0.8 changes each pixel, which fails Visual Compare;
    ' Threshold passes at 50 and fails at 90.
    Dim dimmed = Group(MakeImage("dim.png", "white-white", Sub(img) img.Evaluate(Channels.RGB, EvaluateOperator.Multiply, 0.8)))

    Assert.False(New TestVisualCompare(0.002).Test(bw, dimmed))
    Assert.True(New TestThreshold(50).Test(bw, dimmed))
    Assert.False(New TestThreshold(90).Test(bw, dimmed))
  End Sub

  <Fact>
  Public Sub RotatedComparePassesForTurnsAndMirrorAndFailsForAnotherImage()
    Dim a = Group(MakeImage("a.png", "red-blue"))
    Dim test As New TestRotated(0.01)

    ' Each quarter turn must match, not just 180 degrees.
    For Each turn In {90, 180, 270}
      Assert.True(test.Test(a, Group(MakeImage($"a{turn}.png", "red-blue", Sub(img) img.Rotate(turn)))))
    Next
    ' Flop mirrors left to right, which the rotated test also accepts.
    Assert.True(test.Test(a, Group(MakeImage("mirror.png", "red-blue", Sub(img) img.Flop()))))
    Assert.False(test.Test(a, Group(MakeImage("b.png", "green-black", Sub(img) img.Flip()))))
  End Sub

  ''' <summary>Passes or throws as told, takes the time it is given, and counts its calls.</summary>
  Private Class FixedTest
    Implements IImageTest
    Public Passes As Boolean
    ''' <summary>
    ''' Raised with Interlocked because AddImage may call Test for several groups at once.
    ''' </summary>
    Public Calls As Integer
    ''' <summary>
    ''' Milliseconds slept in each call, used to make calls overlap.
    ''' </summary>
    Public Delay As Integer
    Public Function Test(img1 As ImageGroup, img2 As ImageGroup) As Boolean Implements IImageTest.Test
      Threading.Interlocked.Increment(Calls)
      Threading.Thread.Sleep(Delay)
      Return Passes
    End Function
    Public Function TestOutput(img1 As ImageGroup, img2 As ImageGroup) As Tuple(Of MagickImage, MagickImage, Double) Implements IImageTest.TestOutput
      ' AddImage never needs TestOutput, so these tests leave it unsupported.
      Throw New NotSupportedException()
    End Function
  End Class

  <Fact>
  Public Sub AddImageStartsGroupsForNewFilesAndAttachesMatches()
    Dim a = MakeImage("a.png", "red-blue")
    File.Copy(a, "a_copy.png")
    ' Tests are built from a profile through ToImageTests, as a search builds them.
    Dim images As New ImageGroupCollection(MakeProfile("Exact", "Exact Compare").Tests.ToImageTests())

    ' True means the file started a new group; False below means it joined one.
    Assert.True(images.AddImage(Group(a)))
    Assert.True(images.AddImage(Group(MakeImage("b.png", "green-black"))))
    Assert.False(images.AddImage(Group("a_copy.png")))

    Assert.Equal(2, images.Count)
    Assert.True(images(0).HasDupes)
    ' The copy goes into the first group's Duplicates and sets its HasDupes.
    Assert.Equal("a_copy.png", images(0).Duplicates.Single().Name)
    Assert.False(images(1).HasDupes)

    ' A file that matches several groups tested at the same time joins only one of them.
    Dim several As New ImageGroupCollection({New FixedTest With {.Passes = True, .Delay = 200}}) From {Group(a), Group(a), Group(a), Group(a)}
    ' With a 200 ms delay the four group tests overlap; the sum below counts how many groups took
    ' the file.
    several.AddImage(Group(a))
    Assert.Equal(1, several.Sum(Function(g) g.Duplicates.Count))
  End Sub

  <Fact>
  Public Sub AddImageRunsTestsInOrderAndStopsAtTheFirstPass()
    Dim first As New FixedTest With {.Passes = True}
    Dim second As New FixedTest With {.Passes = True}
    Dim failing As New FixedTest With {.Passes = False}
    Dim a = MakeImage("a.png", "red-blue")
    Dim images As New ImageGroupCollection({failing, first, second})

    images.AddImage(Group(a))
    ' The first call starts a group with no test run; the second runs failing, then first, which
    ' passes, so second is never called: counts 1, 1, 0.
    images.AddImage(Group(a))

    Assert.Equal({1, 1, 0}, {failing.Calls, first.Calls, second.Calls})
  End Sub

  <Fact>
  Public Sub AddImageScansGroupsWithDuplicatesOnlyWhenNoOtherMatches()
    Dim a = MakeImage("a.png", "red-blue")
    Dim withDupes = Group(a)
    ' Flagged as having duplicates, this group is passed over while the plain group after it can
    ' match.
    withDupes.HasDupes = True
    Dim images As New ImageGroupCollection({New FixedTest With {.Passes = True}}) From {withDupes, Group(a)}

    images.AddImage(Group(a))
    Assert.Empty(withDupes.Duplicates)
    Assert.Single(images(1).Duplicates)

    ' With the plain group gone, the flagged group is the only candidate left and now takes the
    ' file.
    images.RemoveAt(1)
    images.AddImage(Group(a))
    Assert.Single(withDupes.Duplicates)
  End Sub

  <Fact>
  Public Sub FileThatIsNoImageLeavesGroupEmptyOrThrowsFromFileData()
    File.WriteAllText("notimage.png", "no image")
    Dim empty = Group("notimage.png")
    ' Built from a path, a file that is no image leaves both values Nothing instead of throwing.
    Assert.Null(empty.FileData)
    Assert.Null(empty.ImageData)

    Dim info As New ImageGroupFileInfo With {.Name = "notimage.png", .DirectoryName = WorkFolder}
    ' Built from an ImageGroupFileInfo, the same file throws a MagickException.
    Assert.ThrowsAny(Of MagickException)(Function() New ImageGroup(info))
  End Sub
End Class
