Imports System.IO

''' <summary>Small helpers the forms share: help, joining search texts, the main window's title ...</summary>
Public Class OtherClass

    ''' <summary>
    ''' Called from each form's Load: F1 on the form then opens the program's help (Help.chm beside
    ''' the program) at the topic of the form.
    ''' </summary>
    Public Shared Sub CallHelp(ByVal sender As Object, ByVal Frm As Control, ByVal Topic As String)
        AddHandler Frm.HelpRequested, Sub(s As Object, e As HelpEventArgs)
                                          e.Handled = True
                                          ShowHelpTopic(Frm, Topic)
                                      End Sub
    End Sub

    Private Shared Sub ShowHelpTopic(ByVal Frm As Control, ByVal Topic As String)
        Dim HelpFile As String = Path.Combine(Application.StartupPath, "Help.chm")
        Try
            If File.Exists(HelpFile) Then
                Help.ShowHelp(Frm, HelpFile, HelpNavigator.KeywordIndex, Topic)
            Else
                DialogDescription.Show.InfoMsgBox("فايل راهنماي نرم افزار يافت نشد.")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Joins two search conditions with the operator; an empty one is left out.</summary>
    Public Shared Function JoinStrQueryToghether(ByVal Str1 As String, ByVal Str2 As String, ByVal Operation As String) As String
        Str1 = If(Str1, "").Trim
        Str2 = If(Str2, "").Trim
        If Str1 = "" Then Return Str2
        If Str2 = "" Then Return Str1
        Return "(" & Str1 & ") " & Operation & " (" & Str2 & ")"
    End Function

    ''' <summary>The main window's title: program, company, working year and user.</summary>
    Public Shared Function RetStrTopOfUserWhenComeIn(ByVal ConnStr As String, ByVal UserName As String, ByVal IdSal As Object, ByVal IdCompany As Object) As String
        Dim Title As String = "سامانه املاك"
        Try
            Dim Co As SaveItem.PublicSaveCoPro = New CompanyManagement.ManageData(IdCompany, ConnStr).LoadSaveItem(New CompanyManagement.ManageData(IdCompany, ConnStr).FillDSMain)
            If Co IsNot Nothing AndAlso NzStr(Co.CName) <> "" Then Title &= " - " & Co.CName
        Catch ex As Exception
        End Try
        Title &= " - سال مالي: " & NzStr(IdSal) & " - كاربر: " & NzStr(UserName)
        Return Title
    End Function

    ''' <summary>The program's own item (id and name) from its id.</summary>
    Public Shared Function ReturnStrOneSoftware(ByVal IdSoftware As SoftwareCollection.SoftwareName, ByVal ConnStr As String) As SaveItem.PublicSoftwareSaveItem
        Dim S As New SaveItem.PublicSoftwareSaveItem
        S.Id = CDec(IdSoftware)
        Select Case IdSoftware
            Case SoftwareCollection.SoftwareName.amlak
                S.Name = "سامانه املاك"
            Case SoftwareCollection.SoftwareName.Pay
                S.Name = "سامانه حقوق و دستمزد"
            Case Else
                S.Name = ""
        End Select
        Return S
    End Function

    ''' <summary>
    ''' How this copy reaches its lock. Tag is the machine that holds the lock, Tag2 the lock mode
    ''' (1: the lock is on this machine). The check itself is the caller's (FrmLD).
    ''' </summary>
    Public Shared Function LoadConnectedState() As ResultBack.PublicResultBackProfessional
        Dim R As New ResultBack.PublicResultBackProfessional
        Dim L As New ListItem
        L.Text = Environment.MachineName
        L.Tag = Environment.MachineName
        L.Tag2 = 1
        R.Obj = L
        R.Result = True
        R.ResultError = False
        Return R
    End Function

    ''' <summary>Closes every child window of the main window.</summary>
    Public Shared Sub CloseAllChildFormOfMdiForm(ByVal MdiForm As Form)
        For Each Child As Form In MdiForm.MdiChildren
            Try
                Child.Close()
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>An amount written with the separator between each three digits (1234567 -> 1,234,567).</summary>
    Public Shared Function ConvertDecimalToFormatMoney(ByVal Sep As String, ByVal Value As Object) As String
        If Value Is Nothing OrElse Value Is DBNull.Value OrElse CStr(Value).Trim = "" Then Return "0"
        Dim D As Decimal = CDec(Value)
        Dim Neg As Boolean = D < 0
        Dim IntPart As String = Math.Truncate(Math.Abs(D)).ToString(Globalization.CultureInfo.InvariantCulture)
        Dim Frac As Decimal = Math.Abs(D) - Math.Truncate(Math.Abs(D))
        Dim Out As String = ""
        For I As Integer = IntPart.Length - 1 To 0 Step -1
            Out = IntPart(I) & Out
            If (IntPart.Length - I) Mod 3 = 0 AndAlso I > 0 Then Out = Sep & Out
        Next
        If Frac <> 0 Then Out &= Frac.ToString(Globalization.CultureInfo.InvariantCulture).Substring(1)
        Return If(Neg, "-" & Out, Out)
    End Function

    ''' <summary>A number of minutes written as hours and minutes (125 -> 002:05 with 3 hour digits).</summary>
    Public Shared Function ConvertDecimalToFormatHour(ByVal Sep As String, ByVal Minutes As Object, ByVal HourDigits As Integer, ByVal ShowSign As Boolean) As String
        Dim Total As Decimal = CDec(Minutes)
        Dim Neg As Boolean = Total < 0
        Total = Math.Abs(Total)
        Dim Hours As Decimal = Math.Floor(Total / 60)
        Dim Mins As Decimal = Total - Hours * 60
        Dim S As String = Format(Hours, New String("0"c, Math.Max(1, HourDigits))) & Sep & Format(Mins, "00")
        If Neg AndAlso ShowSign Then S = "-" & S
        Return S
    End Function

End Class

''' <summary>An item of a combo box or list with its text and up to seven attached values.</summary>
Public Class ListItem
    Public Property Text As String = ""
    Public Property Tag As Object
    Public Property Tag2 As Object
    Public Property Tag3 As Object
    Public Property Tag4 As Object
    Public Property Tag5 As Object
    Public Property Tag6 As Object
    Public Property Tag7 As Object

    Public Overrides Function ToString() As String
        Return Text
    End Function
End Class

''' <summary>Builds search conditions from chosen items.</summary>
Public Class CreateSearch

    ''' <summary>"Field = 'v1' Or Field = 'v2' ..." for the values of a column of the table.</summary>
    Public Function CreateSearchByDatasetTblForStrVal(ByVal FieldName As String, ByVal ColumnName As String, ByVal Tbl As DataTable) As String
        Dim Parts As New List(Of String)
        For Each Row As DataRow In Tbl.Rows
            Parts.Add(FieldName & " = '" & NzStr(Row(ColumnName)).Replace("'", "''") & "'")
        Next
        Return String.Join(" Or ", Parts.ToArray)
    End Function

    ''' <summary>"Field = 'id1' Or Field = 'id2' ..." for the chosen list rows, whose Tag holds an item with an Id.</summary>
    Public Function CreateSearchBySelectedItemByPublicSaveItemIdString(ByVal FieldName As String, ByVal Items As ListView.SelectedListViewItemCollection) As String
        Dim Parts As New List(Of String)
        If Items IsNot Nothing Then
            For Each Item As ListViewItem In Items
                Parts.Add(FieldName & " = '" & NzStr(Item.Tag.Id).Replace("'", "''") & "'")
            Next
        End If
        Return String.Join(" Or ", Parts.ToArray)
    End Function

End Class

''' <summary>Writing a stored file (picture, scan) to disk.</summary>
Public Class ClassFileOperation
    ''' <summary>Writes the bytes to the file; True when done.</summary>
    Public Function SaveFile(ByVal FileName As String, ByVal Data As Object) As Boolean
        Try
            If Data Is Nothing OrElse Data Is DBNull.Value Then Return False
            Dim Folder As String = Path.GetDirectoryName(FileName)
            If Folder <> "" AndAlso Not Directory.Exists(Folder) Then Directory.CreateDirectory(Folder)
            File.WriteAllBytes(FileName, CType(Data, Byte()))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class

''' <summary>Opening a file with the program the system associates with it.</summary>
Public Class ShellExecuted
    Public Shared Function RunOnForms(ByVal FileName As String, ByVal Frm As Control, ByVal sender As Object) As ResultBack.PublicResultBackProfessional
        Dim R As New ResultBack.PublicResultBackProfessional
        Try
            Dim Info As New ProcessStartInfo(FileName)
            Info.UseShellExecute = True
            R.Obj = Process.Start(Info)
            R.Result = True
            R.ResultError = False
        Catch ex As Exception
            R.Result = False
            R.ResultError = True
            R.Obj_Other = ex.Message
        End Try
        Return R
    End Function
End Class

''' <summary>
''' The operations of the program that a voucher (sanad) records; ArrOfOperationSoftWare(n).Id is
''' the IdOperation stored with it.
''' </summary>
Public Module OperationSoftWare

    Private Operations As ArrayList

    ''' <summary>Builds the list of operations (done once when the main window opens).</summary>
    Public Sub FillArrListOfSoftWareOperation()
        Dim Names() As String = {"ثبت فروش ملك", "ثبت معاوضه ملك", "ثبت فروش وام", "ثبت فروش تلفن", "ثبت فروش سرقفلي",
                                 "ثبت پيش فروش", "ثبت رهن و اجاره", "دريافت كميسيون", "دريافت اجاره",
                                 "پرداخت اجاره", "پرداخت به كارشناس", "ثبت هزينه", "جابجايي وجه صندوق"}
        Operations = New ArrayList
        For I As Integer = 0 To Names.Length - 1
            Dim S As New SaveItem.PublicSoftwareSaveItem
            S.Id = I
            S.Name = Names(I)
            Operations.Add(S)
        Next
    End Sub

    ''' <summary>The operation at the index (0 sale of property, 1 exchange ... 10 payment to an expert).</summary>
    Public Function ArrOfOperationSoftWare(ByVal Index As Integer) As SaveItem.PublicSoftwareSaveItem
        If Operations Is Nothing Then FillArrListOfSoftWareOperation()
        Return CType(Operations(Index), SaveItem.PublicSoftwareSaveItem)
    End Function

End Module
