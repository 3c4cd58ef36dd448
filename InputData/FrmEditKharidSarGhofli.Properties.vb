' Edits one existing record whose Id, person and location list arrive through the public
' properties, and shows it against the ListView row it came from. On Load the form fills its
' controls from that record and sends the current user name as the record's editor through a
' stored procedure. Every close sends DBNull for the editor instead. The user can replace the
' person or the location list through picker dialogs. Accept validates and saves the main data,
' then deletes and re-inserts the location rows, refreshes the list row and closes.
Imports RequireClass.DesignClass
Partial Public Class FrmEditKharidSarGhofli
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The setter trims the name; it is later sent as the record's editor and passed on to the
    ''' picker dialogs.
    ''' </summary>
    Public Property GetSetUserName() As String
        Get
            Return UserName
        End Get
        Set(ByVal value As String)
            UserName = Trim(value)
        End Set
    End Property
    Public Property GetSetNewSalId() As String
        Get
            Return NewSalId
        End Get
        Set(ByVal value As String)
            NewSalId = Trim(value)
        End Set
    End Property
    ''' <summary>
    ''' The setter recolors the row to mark it as being edited, so a Nothing value throws there;
    ''' Cancel puts the default colors back.
    ''' </summary>
    Public Property GetSetItem() As ListViewItem
        Get
            Return MyItem
        End Get
        Set(ByVal value As ListViewItem)
            value.BackColor = BackColorForSelectItemOnListViewWhenUpdate
            value.ForeColor = ForeColorForSelectItemOnListViewWhenUpdate
            MyItem = value
        End Set
    End Property
    Public Property GetSetLst() As ListView
        Get
            Return Lst
        End Get
        Set(ByVal value As ListView)
            Lst = value
        End Set
    End Property
    ''' <summary>
    ''' Read only by Load for the group box caption, so it must be set before the form is shown.
    ''' </summary>
    Public Property GetSetRadif() As String
        Get
            Return Radif
        End Get
        Set(ByVal value As String)
            Radif = Trim(value)
        End Set
    End Property
    Public Property GetSetProperties() As RequireClass.SaveItem.PublicKharidSarGhofliSaveItem
        Get
            Return MyRs
        End Get
        Set(ByVal value As RequireClass.SaveItem.PublicKharidSarGhofliSaveItem)
            MyRs = value
        End Set
    End Property
    Public Property GetSetMantaghe() As ArrayList
        Get
            Return ArrayOfMantaghe
        End Get
        Set(ByVal value As ArrayList)
            ArrayOfMantaghe = value
        End Set
    End Property
    ''' <summary>
    ''' The connection string must be read before UpdateUserEditorForKharidSarGhofli runs, because
    ''' that method uses ConnStr. GetSetProperties and GetSetMantaghe must already be assigned at
    ''' this point.
    ''' </summary>
    Private Sub FrmTypeL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UltraGroupBox3.Text = "ويرايش اطلاعات خريد سرقفلي مربوط به رديف " & Radif
        ConnStr = New WinAppXml.ProjectSecurity.ConfigConnection().GetSettings().AppSettings.ConnectionString.Value
        LoadDataStatic(GetSetProperties, GetSetMantaghe)
        UpdateUserEditorForKharidSarGhofli(GetSetProperties.Id, GetSetUserName)
    End Sub
    ''' <summary>
    ''' The value written is keyed on GetSetProperties.Id. Any exception is shown in a message box
    ''' and not rethrown, and Finally closes the connection if it is still open.
    ''' </summary>
    Private Function UpdateUserEditorForKharidSarGhofli(ByVal Id As String, ByVal UserEditor As Object) As Object
        Dim Cmd As New SqlClient.SqlCommand
        Dim Cnn As New SqlClient.SqlConnection
        Try
            Cnn.ConnectionString = ConnStr
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Connection = Cnn
            Cnn.Open()
            Cmd.CommandText = "UpdateUserEditorForKharidSarGhofli"
            Cmd.Parameters.Add("@Id", SqlDbType.Decimal)
            ' The UserEditor argument is an Object, so FormClosing can pass DBNull.Value to clear
            ' the column.
            Cmd.Parameters.Add("@UserEditor", SqlDbType.VarChar, 50)
            Cmd.Parameters("@Id").Value = Trim(GetSetProperties.Id)
            Cmd.Parameters("@UserEditor").Value = UserEditor
            Cmd.ExecuteNonQuery()
            Cnn.Close()
        Catch ex As Exception
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "ويرايش اطلاعات با شكست روبه رو گرديد.")
        Finally
            If Cnn.State = ConnectionState.Open Then
                Cnn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' This runs on every close, including the one at the end of Accept, so the editor is cleared
    ''' after both a save and a cancel.
    ''' </summary>
    Private Sub FrmEditKharidSarGhofli_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        UpdateUserEditorForKharidSarGhofli(GetSetProperties.Id, System.DBNull.Value)
    End Sub
    Public Function LoadDataStatic(ByVal LdI As RequireClass.SaveItem.PublicKharidSarGhofliSaveItem, ByVal ArrayOfMantaghe As ArrayList) As RequireClass.ResultBack.PublicResultBack
        Dim LResult As New RequireClass.ResultBack.PublicResultBack
        Try
            txtPersons.Text = LdI.Persons.FN_LN
            TxtAddressPersons.Text = LdI.Persons.Address
            txtPersonsFax.Text = LdI.Persons.FaxNumber
            txtPersonsMobil.Text = LdI.Persons.Mobil
            ' If TelNumber1 is "" the field gets TelNumber2, even when that is "" too; if only
            ' TelNumber2 is "" it gets TelNumber1; with "11" and "22" it shows "11 , 22".
            If LdI.Persons.TelNumber1 = "" Then
                TxtPersonsPhone.Text = LdI.Persons.TelNumber2
            ElseIf LdI.Persons.TelNumber2 = "" Then
                TxtPersonsPhone.Text = LdI.Persons.TelNumber1
            ElseIf LdI.Persons.TelNumber1 <> "" And LdI.Persons.TelNumber2 <> "" Then
                TxtPersonsPhone.Text = LdI.Persons.TelNumber1 & " , " & LdI.Persons.TelNumber2
            End If
            ' The Tag keeps the person object, so the person dialog receives it as the current
            ' selection and Accept passes it to UpdateDirectItem.
            txtPersons.Tag = LdI.Persons

            ' Str is a form field shared with ClickBtnMantaghe. Each entry becomes its names
            ' joined by "/", with CRLF between entries and none after the last. With 3 entries the
            ' loop adds indexes 0 and 1, then index 2 is added alone. With 1 entry the loop runs
            ' zero times.
            Str = ""
            If ArrayOfMantaghe.Count > 0 Then
                For N As Integer = 0 To ArrayOfMantaghe.Count - 2
                    Str = Str & (ArrayOfMantaghe.Item(N).Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + _
                           ArrayOfMantaghe.Item(N).Bolvar.Mantaghe.Shahr.Name + "/" + ArrayOfMantaghe.Item(N).Bolvar.Mantaghe.Name + "/" + _
                           ArrayOfMantaghe.Item(N).Bolvar.Name + "/" + ArrayOfMantaghe.Item(N).Name) & vbCrLf
                Next
                Str = Str & (ArrayOfMantaghe.Item(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + _
                       ArrayOfMantaghe.Item(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Shahr.Name + "/" + ArrayOfMantaghe.Item(ArrayOfMantaghe.Count - 1).Bolvar.Mantaghe.Name + "/" + _
                       ArrayOfMantaghe.Item(ArrayOfMantaghe.Count - 1).Bolvar.Name + "/" + ArrayOfMantaghe.Item(ArrayOfMantaghe.Count - 1).Name)

            End If
            txtMantaghe.Text = Str
            If ArrayOfMantaghe.Count > 0 Then
                txtMantaghe.Tag = ArrayOfMantaghe
            Else
                txtMantaghe.Tag = Nothing
            End If

            UltraMskAreaMin.Text = LdI.AreaMin
            UltraMskAreaMax.Text = LdI.AreaMax
            UltraMskPriceMin.Text = LdI.PriceMin
            UltraMskPriceMax.Text = LdI.PriceMax
            txtDesc.Text = LdI.Description
            ' DateOperation is shown through ClassDateTime.GetshamsiHistory, not as the raw value.
            txtDate.Text = (New RequireClass.ClassDateTime).GetshamsiHistory(LdI.DateOperation)
            LResult.Result = True
        Catch ex As Exception
            LResult.Result = False
            DialogDescription.Show.ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات.")
        Finally
            ' Setting the result in Finally returns it on both the success path and the error
            ' path.
            LoadDataStatic = LResult
        End Try
    End Function
    ''' <summary>
    ''' The Using block disposes the dialog. Its Tag is expected to hold the selected ListView
    ''' items. Only the first item's Tag, a PublicPersonsSaveItem, is used, and a Nothing Tag or an
    ''' empty selection leaves the current person unchanged.
    ''' </summary>
    Private Sub ClickBtnPerson()
        Using FPer As New BasicData.FrmPersons
        FPer.ISDoubleClickOrEnter = True
        FPer.GetSetUserName = GetSetUserName

        FPer.GetSetSV = txtPersons.Tag

        FPer.ShowDialog()
        If Not FPer.Tag Is Nothing Then
            Dim lst As ListView.SelectedListViewItemCollection = FPer.Tag
            If lst.Count > 0 Then
                Dim sv As RequireClass.SaveItem.PublicPersonsSaveItem = lst(0).Tag
                txtPersons.Text = sv.FN_LN
                txtPersonsMobil.Text = sv.Mobil
                txtPersonsFax.Text = sv.FaxNumber
                If sv.TelNumber1 = "" Then
                    TxtPersonsPhone.Text = sv.TelNumber2
                ElseIf sv.TelNumber2 = "" Then
                    TxtPersonsPhone.Text = sv.TelNumber1
                ElseIf sv.TelNumber1 <> "" And sv.TelNumber2 <> "" Then
                    TxtPersonsPhone.Text = sv.TelNumber1 & " , " & sv.TelNumber2
                End If
                TxtAddressPersons.Text = sv.Address
                txtPersons.Tag = sv
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        End Using
    End Sub
    ''' <summary>
    ''' Here ArrayOfMantaghe is the form's field, which LoadDataStatic's parameter shadows. The
    ''' field is cleared before the selection count is checked, so an empty selection leaves it
    ''' empty and the text "". When the dialog's Tag is Nothing, only the text box is cleared, not
    ''' the field.
    ''' </summary>
    Private Sub ClickBtnMantaghe()
        Dim FStr As New BasicData.FrmStreet
        FStr.ISDoubleClickOrEnter = True

        FStr.GetSetUserName = GetSetUserName
        FStr.ShowDialog()
        If Not FStr.Tag Is Nothing Then
            Str = ""
            ArrayOfMantaghe.Clear()
            Dim lst As ListView.SelectedListViewItemCollection = FStr.Tag
            If lst.Count > 0 Then
                Dim sv As RequireClass.SaveItem.PublicStreetSaveItem
                For n As Integer = 0 To lst.Count - 2
                    sv = lst(n).Tag
                    Str = Str + (sv.Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + sv.Bolvar.Mantaghe.Shahr.Name + "/" + sv.Bolvar.Mantaghe.Name + "/" + sv.Bolvar.Name + "/" + sv.Name + vbCrLf)
                    ArrayOfMantaghe.Add(sv)
                Next
                ' lst(...).Tag is an Object, so these members are resolved by late binding at run
                ' time.
                Str = Str & (lst(lst.Count - 1).Tag.Bolvar.Mantaghe.Shahr.Ostan.Name + "/" + lst(lst.Count - 1).Tag.Bolvar.Mantaghe.Shahr.Name + "/" + lst(lst.Count - 1).Tag.Bolvar.Mantaghe.Name + "/" + lst(lst.Count - 1).Tag.Bolvar.Name + "/" + lst(lst.Count - 1).Tag.Name)
                ArrayOfMantaghe.Add(lst(lst.Count - 1).Tag)

            End If
            txtMantaghe.Text = Str
            ' Unlike LoadDataStatic, the Tag here holds the selected items collection rather than
            ' the ArrayList.
            txtMantaghe.Tag = lst
        Else
            txtMantaghe.Text = ""
            txtMantaghe.Tag = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Each step stops at the first failure. The record update and the location delete have already
    ''' run by the time re-insertion can fail, which is why that case asks the user to edit the
    ''' record again. On success the list row is refreshed and Close triggers FormClosing.
    ''' </summary>
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click
        If StaticDataValidation() = False Then Exit Sub
        If ValidationMainData() = False Then Exit Sub
        If DialogDescription.Show.QuestionMsgBox("آيا ميخواهيد اطلاعات را ثبت نماييد؟", False) <> Windows.Forms.DialogResult.OK Then Exit Sub
        If EditDataStatic(GetSetProperties.Id) = False Then Exit Sub
        If DeleteDataMantaghe(GetSetProperties.Id) = False Then Exit Sub
        If EditDataMantaghe(GetSetProperties.Id) = False Then
            DialogDescription.Show.InfoMsgBox("ثبت اطلاعات منطقه صورت نگرفت اين ركورد را ويرايش كنيد.")
            Exit Sub
        End If
        DialogDescription.Show.InfoMsgBox("ثبت ويرايش اطلاعات با موفقيت صورت گرفت.")
        UpdateDirectItem(GetSetItem, txtPersons.Tag)
        Me.Close()
    End Sub
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        ' The empty Catch swallows the error when GetSetItem was never assigned, so Cancel still
        ' closes the form.
        Try
            GetSetItem.ForeColor = DefaultForeColorForListViewItem
            GetSetItem.BackColor = DefaultBackColorForListViewItem
        Catch
        End Try
        Me.Close()

    End Sub

End Class
