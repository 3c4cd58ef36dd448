Imports System.IO
Imports Xunit
Imports PicPreview

Public Class PicPreviewTests
    ' The first control of type T inside Parent, depth first, whose text is Text (any text when Nothing).
    Private Shared Function Inside(Of T As Control)(ByVal Parent As Control, Optional ByVal Text As String = Nothing) As T
        For Each C As Control In Parent.Controls
            If TypeOf C Is T AndAlso (Text Is Nothing OrElse C.Text = Text) Then Return CType(C, T)
            Dim Found As T = Inside(Of T)(C, Text)
            If Found IsNot Nothing Then Return Found
        Next
        Return Nothing
    End Function

    ' The file name box of the file dialog (the files-of-type box is a drop-down list).
    Private Shared Function FileNameBox(ByVal Dialog As Control) As ComboBox
        For Each C As Control In Dialog.Controls
            If TypeOf C Is ComboBox AndAlso CType(C, ComboBox).DropDownStyle <> ComboBoxStyle.DropDownList Then Return CType(C, ComboBox)
        Next
        Return Nothing
    End Function

    ' frmPerviewOnlyImageOfCustomer's "..." opens frmListProgram: the user adds a program (picked in the file dialog) and deletes it.
    <Fact>
    Public Sub ProgramListAddsAndDeletesTheUsersProgram()
        Dim User As String = UniqueName("pic")
        Dim Dir As String = Path.Combine(Path.GetTempPath(), UniqueName("viewer"))
        Directory.CreateDirectory(Dir)
        Dim Viewer As String = Path.Combine(Dir, "viewer.sh")
        File.WriteAllText(Viewer, "#!/bin/sh" & vbLf)
        Dim Frm As New frmListProgram With {.GetSetUserName = User}
        ' Mono's file dialog starts in the folder it last showed (its thumbnails of pictures there can hang it): it is sent to the program's own folder.
        CType(GetType(frmListProgram).GetProperty("OpenFileDialog1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Frm), OpenFileDialog).InitialDirectory = Dir
        Dim StepNo As Integer = 0
        Dim Added As Integer = -1
        Try
            Driving(Sub() Frm.ShowDialog(), Sub()
                                                For Each F As Form In Application.OpenForms
                                                    If F IsNot Frm AndAlso F.Visible AndAlso F.Modal Then
                                                        FileNameBox(F).Text = Viewer
                                                        F.BeginInvoke(New MethodInvoker(AddressOf Inside(Of Button)(F, "Open").PerformClick))
                                                        Exit Sub
                                                    End If
                                                Next
                                                Dim List As ListView = CType(Find(Frm, "LVData"), ListView)
                                                Select Case StepNo
                                                    Case 0 : StepNo = 1 : ClickLater(Frm, "btnAdd")
                                                    Case 1
                                                        If List.Items.Count = 0 Then Exit Sub
                                                        Added = CInt(Scalar("SELECT COUNT(*) FROM tblPathSoftware WHERE UserName = @u AND Path = @p", "@u", User, "@p", Viewer))
                                                        List.Items(0).Selected = True
                                                        StepNo = 2 : ClickLater(Frm, "btnDelete")
                                                    Case 2
                                                        If List.Items.Count = 0 Then Frm.Close()
                                                End Select
                                            End Sub)
            NoErrors()
            Assert.Equal(1, Added)
            Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM tblPathSoftware WHERE UserName = @u", "@u", User)))
        Finally
            Scalar("DELETE FROM tblPathSoftware WHERE UserName = @u", "@u", User)
            Directory.Delete(Dir, True)
        End Try
    End Sub

    ' A customer's file (its bytes from the listing's file list) is opened with the program the user set for it in tblPathSoftware.
    <Fact>
    Public Sub CustomersPictureOpensWithTheUsersProgram()
        Dim Dir As String = Path.Combine(Path.GetTempPath(), UniqueName("viewer"))
        Directory.CreateDirectory(Dir)
        Dim Viewer As String = Path.Combine(Dir, "viewer.sh"), Seen As String = Path.Combine(Dir, "seen.png")
        File.WriteAllText(Viewer, "#!/bin/sh" & vbLf & "cp ""$1"" """ & Seen & """" & vbLf)
        Process.Start("chmod", "+x """ & Viewer & """").WaitForExit()
        Dim Picture() As Byte
        Using Bmp As New Bitmap(4, 3), Ms As New MemoryStream
            Bmp.Save(Ms, Imaging.ImageFormat.Png)
            Picture = Ms.ToArray()
        End Using
        Try
            ViewWith(Viewer, Picture)
            NoErrors()
            Assert.Equal(Picture, File.ReadAllBytes(Seen))
            ' The file written for the user's program (Temp\ViewFile.POU) is deleted once the program has closed.
            Assert.False(File.Exists(Path.Combine(Application.StartupPath, "Temp", "ViewFile.POU")))
        Finally
            Directory.Delete(Dir, True)
        End Try
    End Sub

    ' The user's program for a customer's file (Content) is Viewer: frmPerviewOnlyImageOfCustomer opens the file with it; the form is closed once its worker has finished.
    Private Shared Sub ViewWith(ByVal Viewer As String, ByVal Content() As Byte)
        Dim User As String = UniqueName("pic")
        Directory.CreateDirectory(Path.Combine(Application.StartupPath, "Temp"))
        Scalar("INSERT INTO tblPathSoftware (Name, Path, UserName) VALUES ('viewer', @p, @u)", "@p", Viewer, "@u", User)
        Dim Frm As New frmPerviewOnlyImageOfCustomer With {.GetSetFile = Content, .GetSetRow = "1", .GetSetUserName = User}
        Dim Worker As ComponentModel.BackgroundWorker = CType(GetType(frmPerviewOnlyImageOfCustomer).GetProperty("BackgroundWorker1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Frm), ComponentModel.BackgroundWorker)
        Dim Clicked As Boolean = False, Done As Boolean = False
        AddHandler Worker.RunWorkerCompleted, Sub() Done = True
        Try
            Driving(Sub() Frm.ShowDialog(), Sub()
                                                If Not Clicked Then
                                                    CType(Find(Frm, "CmbSoftware"), ComboBox).SelectedIndex = 0
                                                    Clicked = True
                                                    ClickLater(Frm, "btnEdit")
                                                ElseIf Done Then
                                                    Frm.Close()
                                                End If
                                            End Sub)
        Finally
            Scalar("DELETE FROM tblPathSoftware WHERE UserName = @u", "@u", User)
        End Try
    End Sub

    ' A program that cannot be started (its file is gone) is reported to the user.
    <Fact>
    Public Sub ProgramThatCannotStartIsReported()
        ViewWith(Path.Combine(Path.GetTempPath(), UniqueName("gone"), "viewer.sh"), New Byte() {1, 2, 3})
        Assert.Contains(Messages, Function(M) M.StartsWith(DialogDescription.Resources.CaptionError))
    End Sub
End Class
