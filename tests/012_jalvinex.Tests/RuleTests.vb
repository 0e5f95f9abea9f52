Imports System.IO
Imports Telerik.WinControls.UI

''' <summary>The rules the presenter's jobs rest on: zoom steps and where the picture is placed, the move button's
''' zones, the rotation cycle and the numbering of the saved pages.</summary>
Public Class RuleTests
    <Fact>
    Public Sub Zoom_LargerPictureStartsAtTheCorner_SmallerOneIsCentred()
        Run(Sub(f)
                Dim v = Viewer(f)
                Key(f, Keys.Return)
                Do While v.Zoom * 1374 <= v.ClientSize.Width OrElse v.Zoom * 1832 <= v.ClientSize.Height
                    Key(f, Keys.Add)
                Loop
                Assert.Equal(Point.Empty, v.ScrollPosition)
                Do While v.Zoom * 1374 >= v.ClientSize.Width OrElse v.Zoom * 1832 >= v.ClientSize.Height
                    Key(f, Keys.Subtract)
                Loop
                Assert.InRange(v.ScrollPosition.X, (v.ClientSize.Width - 1374 * v.Zoom) / 2 - 1, (v.ClientSize.Width - 1374 * v.Zoom) / 2 + 1)
                Assert.InRange(v.ScrollPosition.Y, (v.ClientSize.Height - 1832 * v.Zoom) / 2 - 1, (v.ClientSize.Height - 1832 * v.Zoom) / 2 + 1)
            End Sub)
    End Sub

    <Fact>
    Public Sub MoveButton_ZonesPanBy20_CornersAndStrayReleasesDoNothing()
        Run(Sub(f)
                Dim v = Viewer(f)
                Key(f, Keys.Return)
                Dim ribbon = Part(Of RadRibbonBar)(f.ScrCtrl, "RadRibbonBar_ControlCenter")
                Dim r = Part(Of RadButtonElement)(f.ScrCtrl, "RB_Navigation").ControlBoundingRectangle
                Dim press = Sub(x As Double, y As Double, down As Boolean)
                                Dim e As New MouseEventArgs(MouseButtons.Left, 1, r.X + CInt(r.Width * x), r.Y + CInt(r.Height * y), 0)
                                If down Then GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ribbon, {e})
                                GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ribbon, {e})
                            End Sub
                Dim at = v.ScrollPosition
                press(0.5, 0.2, True)
                Assert.Equal(New Point(at.X, at.Y - 20), v.ScrollPosition)
                press(0.5, 0.8, True)
                press(0.1, 0.5, True)
                Assert.Equal(New Point(at.X - 20, at.Y), v.ScrollPosition)
                press(0.9, 0.5, True)
                press(0.05, 0.1, True)
                press(0.5, 0.2, False)
                Assert.Equal(at, v.ScrollPosition)
            End Sub)
    End Sub

    <Fact>
    Public Sub Rotation_CyclesLeftRightUpright_AndStoresEachStep()
        Run(Sub(f)
                Dim turn = Part(Of RadButtonElement)(f.ScrCtrl, "RB_ToggleRotation")
                Dim label = Part(Of Label)(f.ScrCtrl, "Label_Rotation")
                Dim stored = Function() Microsoft.Win32.Registry.CurrentUser.OpenSubKey(PresenterKey).GetValue("Rotation")
                turn.PerformClick()
                Assert.Equal({"1", "Anzeige Querformat, Kamera auf der linken Seite"}, {stored(), label.Text})
                turn.PerformClick()
                Assert.Equal({"2", "Anzeige Querformat, Kamera auf der rechten Seite"}, {stored(), label.Text})
                ' Turned a quarter to the right: the square from the top left now lies at the top right.
                Dim pic = Viewer(f).Image
                Assert.Equal(New Size(1832, 1374), pic.Size)
                Assert.InRange(Shade(pic, 0.8, 0.2), 0, 30)
                Assert.InRange(Shade(pic, 0.2, 0.2), 225, 255)
                turn.PerformClick()
                Assert.Equal({"0", "Anzeige Hochformat"}, {stored(), label.Text})
                Assert.Equal(New Size(1374, 1832), Viewer(f).Image.Size)
            End Sub)
    End Sub

    <Fact>
    Public Sub SavedPages_FollowTheHighestNumber_GapsStay()
        Run(Sub(f)
                Key(f, Keys.Return)
                File.WriteAllText(Path.Combine(PageFolder, "Page_002.jpg"), "")
                File.WriteAllText(Path.Combine(PageFolder, "Page_005.jpg"), "")
                Key(f, Keys.OemPeriod)
                Assert.Equal({"Page_002.jpg", "Page_005.jpg", "Page_006.jpg"}, Directory.GetFiles(PageFolder).Select(Function(p) Path.GetFileName(p)).OrderBy(Function(n) n).ToArray())
            End Sub)
    End Sub
End Class
