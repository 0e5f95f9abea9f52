Imports System.IO
Imports Telerik.WinControls.UI

''' <summary>The rules the presenter's jobs rest on: zoom steps and where the picture is placed, the move button's
''' zones, the rotation cycle and the numbering of the saved pages; the transfer's ini, login messages and block
''' upload; the mail's missing pages and zip; the refused licence.</summary>
Public Class RuleTests
    ''' <summary>
    ''' Zooms in with the plus key until the 1374 x 1832 picture is larger than the viewer's client
    ''' area on both sides and checks that the view sits at the top-left corner. It then zooms out
    ''' until the picture is smaller on both sides and checks that it is centred.
    ''' </summary>
    <Fact>
    Public Sub Zoom_LargerPictureStartsAtTheCorner_SmallerOneIsCentred()
        Run(Sub(f)
                Dim v = Viewer(f)
                Key(f, Keys.Return)
                ' The loop goes on while either scaled side still fits, so a picture that is wider
                ' than the view but not taller keeps zooming.
                Do While v.Zoom * 1374 <= v.ClientSize.Width OrElse v.Zoom * 1832 <= v.ClientSize.Height
                    Key(f, Keys.Add)
                Loop
                Assert.Equal(Point.Empty, v.ScrollPosition)
                Do While v.Zoom * 1374 >= v.ClientSize.Width OrElse v.Zoom * 1832 >= v.ClientSize.Height
                    Key(f, Keys.Subtract)
                Loop
                ' Half the leftover space can be fractional, so one pixel is allowed either way.
                ' For example, a client width of 1000 at zoom 0.5 leaves 1000 − 687 = 313, so X
                ' must lie between 155.5 and 157.5.
                Assert.InRange(v.ScrollPosition.X, (v.ClientSize.Width - 1374 * v.Zoom) / 2 - 1, (v.ClientSize.Width - 1374 * v.Zoom) / 2 + 1)
                Assert.InRange(v.ScrollPosition.Y, (v.ClientSize.Height - 1832 * v.Zoom) / 2 - 1, (v.ClientSize.Height - 1832 * v.Zoom) / 2 + 1)
            End Sub)
    End Sub

    ''' <summary>
    ''' Drives the navigation button by raising mouse events on the ribbon at fractions of the
    ''' button's bounds. The top, bottom, left and right zones each pan by 20 pixels, while a corner
    ''' press and a release with no press before it change nothing.
    ''' </summary>
    <Fact>
    Public Sub MoveButton_ZonesPanBy20_CornersAndStrayReleasesDoNothing()
        Run(Sub(f)
                Dim v = Viewer(f)
                Key(f, Keys.Return)
                Dim ribbon = Part(Of RadRibbonBar)(f.ScrCtrl, "RadRibbonBar_ControlCenter")
                Dim r = Part(Of RadButtonElement)(f.ScrCtrl, "RB_Navigation").ControlBoundingRectangle
                ' OnMouseDown and OnMouseUp are protected, so they are called on the ribbon
                ' through reflection with points inside the button's rectangle. Passing down =
                ' False sends only the release.
                Dim press = Sub(x As Double, y As Double, down As Boolean)
                                Dim e As New MouseEventArgs(MouseButtons.Left, 1, r.X + CInt(r.Width * x), r.Y + CInt(r.Height * y), 0)
                                If down Then GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ribbon, {e})
                                GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ribbon, {e})
                            End Sub
                Dim at = v.ScrollPosition
                press(0.5, 0.2, True)
                Assert.Equal(New Point(at.X, at.Y - 20), v.ScrollPosition)
                ' The bottom press is not asserted on its own. The next check expects only X to
                ' differ from the start, which also shows that the bottom zone moved Y back down
                ' by 20.
                press(0.5, 0.8, True)
                press(0.1, 0.5, True)
                Assert.Equal(New Point(at.X - 20, at.Y), v.ScrollPosition)
                press(0.9, 0.5, True)
                press(0.05, 0.1, True)
                press(0.5, 0.2, False)
                ' After the right press, the corner press and the lone release, the position
                ' equals the start, so the right zone undid the left one and the last two moved
                ' nothing.
                Assert.Equal(at, v.ScrollPosition)
            End Sub)
    End Sub

    ''' <summary>
    ''' Clicks the rotation button three times and after each click reads the stored value and the
    ''' label: 1, then 2, then 0. While the picture is turned its width and height are swapped, and
    ''' they return to 1374 x 1832 at the end.
    ''' </summary>
    <Fact>
    Public Sub Rotation_CyclesLeftRightUpright_AndStoresEachStep()
        Run(Sub(f)
                Dim turn = Part(Of RadButtonElement)(f.ScrCtrl, "RB_ToggleRotation")
                Dim label = Part(Of Label)(f.ScrCtrl, "Label_Rotation")
                ' The value is read fresh on each call, so each assertion sees what the click just
                ' before it wrote.
                Dim stored = Function() Microsoft.Win32.Registry.CurrentUser.OpenSubKey(PresenterKey).GetValue("Rotation")
                turn.PerformClick()
                Assert.Equal({"1", "Anzeige Querformat, Kamera auf der linken Seite"}, {stored(), label.Text})
                turn.PerformClick()
                Assert.Equal({"2", "Anzeige Querformat, Kamera auf der rechten Seite"}, {stored(), label.Text})
                ' Turned a quarter to the right: the square from the top left now lies at the top right.
                Dim pic = Viewer(f).Image
                Assert.Equal(New Size(1832, 1374), pic.Size)
                ' The two samples lie 20% down, at 80% and at 20% across, and must be near black
                ' (0–30) and near white (225–255) respectively.
                Assert.InRange(Shade(pic, 0.8, 0.2), 0, 30)
                Assert.InRange(Shade(pic, 0.2, 0.2), 225, 255)
                turn.PerformClick()
                Assert.Equal({"0", "Anzeige Hochformat"}, {stored(), label.Text})
                Assert.Equal(New Size(1374, 1832), Viewer(f).Image.Size)
            End Sub)
    End Sub

    ''' <summary>
    ''' Empty page files numbered 2 and 5 are planted before saving. The new page takes 6, one above
    ''' the highest number, and the missing 1, 3 and 4 are not filled.
    ''' </summary>
    <Fact>
    Public Sub SavedPages_FollowTheHighestNumber_GapsStay()
        Run(Sub(f)
                Key(f, Keys.Return)
                File.WriteAllText(Path.Combine(PageFolder, "Page_002.jpg"), "")
                File.WriteAllText(Path.Combine(PageFolder, "Page_005.jpg"), "")
                Key(f, Keys.OemPeriod)
                ' The names are sorted before comparing because GetFiles returns files in no
                ' guaranteed order.
                Assert.Equal({"Page_002.jpg", "Page_005.jpg", "Page_006.jpg"}, Directory.GetFiles(PageFolder).Select(Function(p) Path.GetFileName(p)).OrderBy(Function(n) n).ToArray())
            End Sub)
    End Sub

    ''' <summary>
    ''' Loads the transfer form from a written ini through its private Load handler. Each line is a
    ''' tag and a value split at a semicolon, an attribute's value is a label and a field name split
    ''' at a bar, and an unknown tag is passed over. A line without the semicolon, or an attribute
    ''' without the bar, fails with an index error.
    ''' </summary>
    <Fact>
    Public Sub TransferIni_KeyAndValueLines_LabelsAndFieldNamesFromTheAttributes_MalformedLinesFail()
        OnUi(Sub()
                 Dim ini = Path.Combine(Docs, "rules.ini")
                 Directory.CreateDirectory(Docs)
                 Dim load = Function(lines As String())
                                File.WriteAllLines(ini, lines)
                                ' ImgFolder points at a folder that is never created, so the form
                                ' finds no files to transfer.
                                Dim d As New jalvinex.frmDocuwareTransfer(New jalvinex.clsDocuwareControl()) With {.IniFilePath = ini, .ImgFolder = Path.Combine(Docs, "none")}
                                ' Because Load is invoked through reflection, anything it throws
                                ' arrives wrapped in TargetInvocationException, which is why the
                                ' failure checks below look at InnerException.
                                GetType(jalvinex.frmDocuwareTransfer).GetMethod("Form_Transfer2Docuware_Load", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(d, {d, EventArgs.Empty})
                                Return d
                            End Function
                 Dim form = load({"<Attribut2>;Kurs:|COURSE_NO", "<Unknown>;x", "<Hostname>;http://h/"})
                 ' Attribut2 fills TextBox6: the label part becomes its Text and the field name
                 ' its Tag.
                 Assert.Equal({"Kurs:", "COURSE_NO"}, {Part(Of TextBox)(form, "TextBox6").Text, CStr(Part(Of TextBox)(form, "TextBox6").Tag)})
                 Assert.Equal("http://h/", Part(Of String)(form, "Hostname"))
                 ' No pages in the folder: nothing to transfer.
                 Assert.Equal("Keine Dateien gefunden", Part(Of TextBox)(form, "Fileinfo").Text)
                 Assert.False(Part(Of Button)(form, "Button_Transfer").Enabled)
                 ' Without a semicolon the line splits into one part only, so reading the value
                 ' part is out of range.
                 Dim failure = Assert.Throws(Of Reflection.TargetInvocationException)(Function() load({"<Hostname> http://h/"}))
                 Assert.IsType(Of IndexOutOfRangeException)(failure.InnerException)
                 failure = Assert.Throws(Of Reflection.TargetInvocationException)(Function() load({"<Attribut1>;SUBJECT"}))
                 Assert.IsType(Of IndexOutOfRangeException)(failure.InnerException)
             End Sub)
    End Sub

    ''' <summary>
    ''' Runs a transfer against a local Archive server and tries four logins inside it. A blank user
    ''' (a single space counts as blank), a blank password and an unknown user each get their
    ''' message and store nothing; the correct login returns Nothing and stores both files.
    ''' </summary>
    <Fact>
    Public Sub TransferLogin_BlankOrUnknownUsersGetTheirMessages_FilesGoInBlocksOfWhichOnlyTheCountedBytesAreKept()
        OnUi(Sub()
                 Dim folder = Path.Combine(Docs, "blocks")
                 Directory.CreateDirectory(folder)
                 ' Two full blocks and one byte: the last block is sent whole (4097 bytes) with a count of 1.
                 Dim data(2 * 4097) As Byte
                 ' The fixed seed 11 keeps the content the same on every run.
                 Call New Random(11).NextBytes(data)
                 File.WriteAllBytes(Path.Combine(folder, "a.bin"), data)
                 ' The empty second file checks that a zero-length file is still stored, as 1.bin
                 ' with no bytes.
                 File.WriteAllBytes(Path.Combine(folder, "b.bin"), {})
                 Using server As New Archive()
                     Dim shown As New List(Of String)
                     server.Transfer(Nothing, New jalvinex.clsDocuwareControl(), folder,
                                     Sub(d)
                                         shown.Add(Archive.Send(d, " ", "schulung"))
                                         shown.Add(Archive.Send(d, "trainer", ""))
                                         shown.Add(Archive.Send(d, "somebody", "schulung"))
                                         ' This is checked before the last login, which shows that
                                         ' the three refused logins stored nothing.
                                         Assert.Empty(server.Documents())
                                         shown.Add(Archive.Send(d, "trainer", "schulung"))
                                     End Sub)
                     Assert.Equal({"Bitte Benutzernamen angeben.", "Bitte Passwort angeben.",
                                   "Der Benutzername wurde in der Organisation nicht gefunden oder die Organisation existiert nicht.", Nothing}, shown)
                     Dim doc = Assert.Single(server.Documents())
                     ' Matching the whole stored file against data shows that the unused bytes of
                     ' the last whole block were cut off at its count.
                     Assert.Equal(data, File.ReadAllBytes(Path.Combine(doc, "0.bin")))
                     Assert.Empty(File.ReadAllBytes(Path.Combine(doc, "1.bin")))
                 End Using
             End Sub)
    End Sub

    ''' <summary>
    ''' Rewrites the server ini's FileCabinet line to a name the server does not know. The transfer
    ''' then reports that name, stores no document and leaves the source file where it is.
    ''' </summary>
    <Fact>
    Public Sub TransferCabinet_AnUnknownOneIsNamed_NothingIsStoredOrDeleted()
        OnUi(Sub()
                 Dim folder = Path.Combine(Docs, "cabinet")
                 Directory.CreateDirectory(folder)
                 File.WriteAllText(Path.Combine(folder, "a.txt"), "a")
                 Using server As New Archive()
                     ' Only lines starting with the FileCabinet tag and its semicolon change;
                     ' every other line is written back as read.
                     File.WriteAllLines(server.Ini, File.ReadAllLines(server.Ini).Select(Function(l) If(l.StartsWith("<FileCabinet>;"), "<FileCabinet>;ARCHIV", l)))
                     Dim shown As String = Nothing
                     server.Transfer(Nothing, New jalvinex.clsDocuwareControl(), folder, Sub(d) shown = Archive.Send(d, "trainer", "schulung"))
                     Assert.Equal("Der Aktenschrank ARCHIV wurde nicht gefunden.", shown)
                     Assert.Empty(server.Documents())
                     Assert.True(File.Exists(Path.Combine(folder, "a.txt")))
                 End Using
             End Sub)
    End Sub

    ''' <summary>
    ''' With no saved pages, the email button only shows a message box. The private SendMail is then
    ''' called directly with a zip path that the test never creates and must return -3.
    ''' </summary>
    <Fact>
    Public Sub Email_WithoutPagesOnlySaysSo_AMissingZipIsAnsweredWithMinus3()
        Run(Sub(f)
                Dim cc = f.ScrCtrl
                Dim box As String = Nothing
                ' The Using block limits the message-box answer to the click inside it, and box
                ' keeps what Confirm returns.
                Using Answer(AddressOf IsMessageBox, Sub(b) box = Confirm(b))
                    Part(Of RadButtonElement)(cc, "RB_Email").PerformClick()
                End Using
                Assert.Equal("Keine Folien vorhanden.", box)
                Dim args = {Path.Combine(PageFolder, "Folien.zip"), ""}
                Assert.Equal(-3, GetType(jalvinex.ScreenControl).GetMethod("SendMail", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(cc, args))
            End Sub)
    End Sub

    ''' <summary>
    ''' Restarts the program with the registration program installed and a licence stored for the
    ''' user. No reminder appears at the start, the demo label stays and the licence button still
    ''' reads unregistered. The licence button then starts the registration program, and afterwards
    ''' the refusal message appears.
    ''' </summary>
    <Fact>
    Public Sub StoredLicence_TheCameraRefusesIt_AtTheStartAndAfterTheRegistrationProgram()
        Run(Sub(f)
                ' The running instance is stopped first so that the next Start reads the registry
                ' values written below.
                [Stop]()
                Registration.Install()
                Microsoft.Win32.Registry.CurrentUser.OpenSubKey(PresenterKey, True).SetValue("UserLic", "ULIC1234-5678")
                ' A stored licence is not reminded of at the start.
                Dim reminder = CloseWhenShown(3)
                f = Start()
                Assert.Null(reminder.Result)
                Assert.True(Part(Of Label)(f, "Demolabel").Visible)
                Assert.Equal("unregistriert", Part(Of RadButtonElement)(f.ScrCtrl, "RB_Licence").Text)
                Assert.Equal(1, Feature(RunningCamera(), 2))
                Dim button = CloseWhenShown()
                Dim box As String = Nothing
                Using Answer(AddressOf IsMessageBox, Sub(b) box = Confirm(b))
                    Part(Of RadButtonElement)(f.ScrCtrl, "RB_Licence").PerformClick()
                End Using
                ' Result blocks until the watcher finishes. A value other than Nothing means this
                ' process started the registration program within 30 seconds and it was then
                ' ended.
                Assert.NotNull(button.Result)
                Assert.Equal("Lizenz nicht gültig für diese Kamera oder Fehler bei der Eingabe.", box)
                Assert.True(Part(Of Label)(f, "Demolabel").Visible)
            End Sub)
    End Sub
End Class
