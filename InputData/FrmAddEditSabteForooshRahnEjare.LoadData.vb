' Loads the data-entry form for a rahn/ejare record and prepares its karshenas calculation
' controls. On load it reads the connection string, writes today's Shamsi date and resets the
' fields. In new mode it builds the controls empty. In any other mode LoadData fills the fields
' from GetSetProperties, then LoadAllUc re-reads the saved calculation rows so the controls are
' built with them. Navigation buttons stay disabled unless ExecAllUc succeeds. ClearData resets
' values and ClearTag resets the entity objects kept in control Tags; a failed load needs both.
Imports System.Collections.ObjectModel
Imports System.Data.SqlClient
Imports WinCreatorComponent
Imports DialogDescription
Imports DialogDescription.Show
Imports PublicClass
Imports BasicData
Imports ScanData.clsBring
Imports ScanData
Imports RequireClass
Imports RequireClass.SaveItem
Imports RequireClass.ResultBack
Imports RequireClass.LoadClass
Imports RequireClass.LoadClass.LoadDSTable
Imports WinAppXml
Imports WinAppXml.ProjectSecurity
Imports WinSearchCreator

Partial Public Class FrmAddEditSabteForooshRahnEjare
    Inherits System.Windows.Forms.Form

    Private Sub FrmTypeL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' All three buttons start disabled, so a failure in any later step leaves the user unable
        ' to move on.
        Me.BtnNext.Enabled = False
        Me.BtnBack.Enabled = False
        Me.BtnAccept.Enabled = False

        ' ConnStr must be set here, before ExecAllUc, LoadAllUc and FindNerkh, because all of them
        ' receive it.
        ConnStr = New ConfigConnection().GetSettings().AppSettings.ConnectionString.Value

        ' Shows today's date as a Shamsi date; in edit mode LoadData replaces it with the stored
        ' DateSabt.
        txtDate.Text = New ClassDateTime().GetshamsiHistory(Date.Now.ToShortDateString)
        ' Resets fields before the mode branch, so new mode starts from empty text and zero
        ' prices.
        ClearData()

        Dim ResultBack As PublicResultBackProfessional

        If GetSetFormMode = FormMode.NewMode Then
            ' Passing Nothing as the collection builds the calculation controls with no saved
            ' values.
            ResultBack = UcKarshenasCalc.ExecAllUc(UltraGroupBoxKarshenas, _
                                 GetSetUserName, GetSetNewSalId, UltraMskPriceKolForoshande, UltraMskPriceKolKharidar, Nothing, ConnStr)

            ' Uses And rather than AndAlso, so both flags are always evaluated; only Result True
            ' with ResultError False counts as success, and the returned Obj is kept in
            ' ArrOfUcKarshenasCalc.
            If ResultBack.Result = True And ResultBack.ResultError = False Then
                ArrOfUcKarshenasCalc = ResultBack.Obj
                Me.BtnNext.Enabled = True
            Else
                Me.BtnNext.Enabled = False
                Me.BtnBack.Enabled = False
                Me.BtnAccept.Enabled = False
            End If

        Else
            ' LoadData catches its own exceptions and shows the message, so here the form is only
            ' reset and left with all buttons disabled.
            If LoadData(GetSetProperties).Result = False Then
                ClearData()
                ClearTag()
                Exit Sub
            End If
            ' Reads the saved calculation rows for this record's Id from the view.
            ResultBack = LoadAllUc(GetSetProperties)

            ' Saved values are passed only when Obj really is a collection of
            ' PublicSVKarshenasCalc. If the view returned no row, Obj is still the DataTable, so
            ' the check fails and the Else branch builds empty controls instead.
            If ResultBack.Result And ResultBack.ResultError = False AndAlso TypeOf ResultBack.Obj Is Collection(Of PublicSVKarshenasCalc) Then
                Dim Arr As Collection(Of PublicSVKarshenasCalc) = ResultBack.Obj
                ResultBack = UcKarshenasCalc.ExecAllUc(UltraGroupBoxKarshenas, _
                                 GetSetUserName, GetSetNewSalId, UltraMskPriceKolForoshande, UltraMskPriceKolKharidar, Arr, ConnStr)

            Else
                ResultBack = UcKarshenasCalc.ExecAllUc(UltraGroupBoxKarshenas, _
                                GetSetUserName, GetSetNewSalId, UltraMskPriceKolForoshande, UltraMskPriceKolKharidar, Nothing, ConnStr)

            End If

            If ResultBack.Result = True And ResultBack.ResultError = False Then
                ArrOfUcKarshenasCalc = ResultBack.Obj
                ' Called only when the controls were built in edit mode, with the record Id and
                ' the current user name.
                UpdateUserEditorForSabteRahnEjare(GetSetProperties.Id, GetSetUserName)
                Me.BtnNext.Enabled = True
            Else
                Me.BtnNext.Enabled = False
                Me.BtnBack.Enabled = False
                Me.BtnAccept.Enabled = False
            End If
        End If
        ' Puts the cursor on the first entry field whatever branch ran.
        Me.txtIdForosh.Focus()
    End Sub

    ''' <summary>
    ''' Returns the FillDs result unchanged when the query fails or finds no row; only a found row
    ''' is converted, using the first row and -1.
    ''' </summary>
    Function LoadAllUc(ByVal LdI As PublicSabteRahnEjareSaveItem) As PublicResultBackProfessional
        ' The filter is built by concatenation; for example, Id 15 gives the filter "Id = 15".
        Dim ResultBack As PublicResultBackProfessional = New FillDs().FillDtVIEW_SabteRahnEjare(ConnStr, "Id = " & CStr(LdI.Id), "Id")

        If ResultBack.Result = True And ResultBack.ResultError = False Then

            Dim dt As DataTable = ResultBack.Obj
            If dt.Rows.Count > 0 Then
                ResultBack = PublicSVKarshenasCalc.RetArrOfSVKarshenasCalcDynamics(dt.Rows(0), -1)
            End If
        End If

        Return ResultBack

    End Function

    ''' <summary>
    ''' Copies every field of the item into the form's controls. Any exception, such as a missing
    ''' sub-object, is caught, shown to the user and reported as Result False.
    ''' </summary>
    Function LoadData(ByVal LdI As PublicSabteRahnEjareSaveItem) As PublicResultBack
        Dim Result As New PublicResultBack
        Try
            txtIdForosh.Text = CStr(LdI.Foroshande.Id)
            txtForoshande.Text = LdI.Foroshande.Persons.FN_LN
            txtAddressMelk.Text = LdI.Foroshande.AddressMelk
            TxtAddressForoshande.Text = LdI.Foroshande.Persons.Address
            txtForoshandeFax.Text = LdI.Foroshande.Persons.FaxNumber
            txtForoshandeMobil.Text = LdI.Foroshande.Persons.Mobil
            ' An empty TelNumber1 shows TelNumber2, which may also be empty. An empty TelNumber2
            ' shows TelNumber1. When both are set they are joined, for example "111 , 222".
            If LdI.Foroshande.Persons.TelNumber1 = "" Then
                TxtForoshandePhone.Text = LdI.Foroshande.Persons.TelNumber2
            ElseIf LdI.Foroshande.Persons.TelNumber2 = "" Then
                TxtForoshandePhone.Text = LdI.Foroshande.Persons.TelNumber1
            ElseIf LdI.Foroshande.Persons.TelNumber1 <> "" And LdI.Foroshande.Persons.TelNumber2 <> "" Then
                TxtForoshandePhone.Text = LdI.Foroshande.Persons.TelNumber1 + " , " + LdI.Foroshande.Persons.TelNumber2
            End If
            ' Keeps the whole object behind the displayed text in Tag, so later code can read it
            ' from the control.
            txtIdForosh.Tag = LdI.Foroshande
            txtKharidar.Text = LdI.Kharidar.FN_LN
            TxtAddressKharidar.Text = LdI.Kharidar.Address
            txtKharidarFax.Text = LdI.Kharidar.FaxNumber
            txtKharidarMobil.Text = LdI.Kharidar.Mobil
            ' Same phone rule as for the Foroshande, applied to the Kharidar.
            If LdI.Kharidar.TelNumber1 = "" Then
                TxtKharidarPhone.Text = LdI.Kharidar.TelNumber2
            ElseIf LdI.Kharidar.TelNumber2 = "" Then
                TxtKharidarPhone.Text = LdI.Kharidar.TelNumber1
            ElseIf LdI.Kharidar.TelNumber1 <> "" And LdI.Kharidar.TelNumber2 <> "" Then
                TxtKharidarPhone.Text = LdI.Kharidar.TelNumber1 + " , " + LdI.Kharidar.TelNumber2
            End If
            txtKharidar.Tag = LdI.Kharidar

            txtKarshenas.Text = LdI.Karshenas.FN_LN
            txtKarshenas.Tag = LdI.Karshenas

            txtDate.Text = New ClassDateTime().GetshamsiHistory(LdI.DateSabt)
            TxtShomare.Text = Trim(LdI.ShomareSabt)
            UltraMskPriceKol.Text = Trim(LdI.PriceSabtRahn)
            UltraMskPriceKolEjare.Text = Trim(LdI.PriceSabtEjare)
            ' A rate Id of 0 means no rate was chosen, so the check is cleared along with the text
            ' and Tag. The price below is written in either case.
            If LdI.NerkhForoshande.Id = 0 Then
                CheckForoshandeNerkh.Checked = False
                txtNerkhForoshande.Text = ""
                txtNerkhForoshande.Tag = Nothing
            Else
                CheckForoshandeNerkh.Checked = True
                txtNerkhForoshande.Text = CStr(LdI.NerkhForoshande.Name)
                txtNerkhForoshande.Tag = LdI.NerkhForoshande
            End If
            UltraMskPriceNerkhForoshande.Text = CStr(LdI.PriceNerkhForoshande)

            If LdI.NerkhForoshandeEjare.Id = 0 Then
                CheckForoshandeNerkhEjare.Checked = False
                txtNerkhForoshandeEjare.Text = ""
                txtNerkhForoshandeEjare.Tag = Nothing
            Else
                CheckForoshandeNerkhEjare.Checked = True
                ' Ejare rates display Kasr instead of Name.
                txtNerkhForoshandeEjare.Text = LdI.NerkhForoshandeEjare.Kasr
                txtNerkhForoshandeEjare.Tag = LdI.NerkhForoshandeEjare
            End If
            UltraMskPriceNerkhForoshandeEjare.Text = CStr(LdI.PriceNerkhForoshandeEjare)

            ' The fixed-amount check is ticked exactly when the stored amount is nonzero.
            If LdI.PriceNerkhSabetForoshande = 0 Then
                CheckForoshandeSabet.Checked = False
            Else
                CheckForoshandeSabet.Checked = True
            End If
            UltraMskSabetForooshande.Text = CStr(LdI.PriceNerkhSabetForoshande)

            ' The Foroshande total adds the rate, fixed and ejare prices; for example, 1000 + 200
            ' + 300 shows 1500.
            UltraMskPriceKolForoshande.Text = CStr(LdI.PriceNerkhForoshande + _
                                                   LdI.PriceNerkhSabetForoshande + LdI.PriceNerkhForoshandeEjare)

            Me.ArrayOfListViewForoshande.Clear()
            ' Replaces the list with the rates of the chosen rate's group. NerkhGroup.Id is read
            ' even when the rate Id is 0.
            Me.ArrayOfListViewForoshande = New FindItem().FindNerkh(ConnStr, LdI.NerkhForoshande.NerkhGroup.Id)


            If LdI.NerkhKharidar.Id = 0 Then
                CheckKharidarNerkh.Checked = False
                txtNerkhKharidar.Text = ""
                txtNerkhKharidar.Tag = Nothing
            Else
                CheckKharidarNerkh.Checked = True
                txtNerkhKharidar.Text = CStr(LdI.NerkhKharidar.Name)
                txtNerkhKharidar.Tag = LdI.NerkhKharidar
            End If
            UltraMskPriceNerkhKharidar.Text = CStr(LdI.PriceNerkhKharidar)

            If LdI.NerkhKharidarEjare.Id = 0 Then
                CheckKharidarNerkhEjare.Checked = False
                txtNerkhKharidarEjare.Text = ""
                txtNerkhKharidarEjare.Tag = Nothing
            Else
                CheckKharidarNerkhEjare.Checked = True
                txtNerkhKharidarEjare.Text = LdI.NerkhKharidarEjare.Kasr
                txtNerkhKharidarEjare.Tag = LdI.NerkhKharidarEjare
            End If
            UltraMskPriceNerkhKharidarEjare.Text = CStr(LdI.PriceNerkhKharidarEjare)

            If LdI.PriceNerkhSabetKharidar = 0 Then
                CheckKharidarSabet.Checked = False
            Else
                CheckKharidarSabet.Checked = True
            End If
            UltraMskSabetKharidar.Text = CStr(LdI.PriceNerkhSabetKharidar)

            ' Same three-part total as for the Foroshande, applied to the Kharidar prices.
            UltraMskPriceKolKharidar.Text = CStr(LdI.PriceNerkhKharidar + _
                                                  LdI.PriceNerkhSabetKharidar + LdI.PriceNerkhKharidarEjare)
            ArrayOfListViewKharidar.Clear()
            ' Replaces the Kharidar list with the rates of its chosen rate's group, in the same
            ' way as the Foroshande list.
            ArrayOfListViewKharidar = New FindItem().FindNerkh(ConnStr, LdI.NerkhKharidar.NerkhGroup.Id)

            If LdI.NerkhKarshenas.Id = 0 Then
                CheckKarshenasNerkh.Checked = False
                txtNerkhKarshenas.Text = ""
                txtNerkhKarshenas.Tag = Nothing
            Else
                CheckKarshenasNerkh.Checked = True
                txtNerkhKarshenas.Text = CStr(LdI.NerkhKarshenas.Name)
                txtNerkhKarshenas.Tag = LdI.NerkhKarshenas
            End If
            UltraMskPriceNerkhKarshenas.Text = CStr(LdI.PriceNerkhKarshenas)

            If LdI.PriceNerkhSabetKarshenas = 0 Then
                CheckKarshenasSabet.Checked = False
            Else
                CheckKarshenasSabet.Checked = True
            End If
            UltraMskSabetKarshenas.Text = CStr(LdI.PriceNerkhSabetKarshenas)

            ' The Karshenas total has no ejare part; it adds only the rate and fixed prices.
            UltraMskPriceKolKarshenas.Text = CStr(LdI.PriceNerkhKarshenas + LdI.PriceNerkhSabetKarshenas)
            txtDesc.Text = Trim(LdI.Description)
            Result.Result = True
            Return Result
        Catch ex As Exception
            Result.Result = False
            ' Shows the exception text together with a fixed message about a loading error.
            ErrorMsgBox(ex.Message, True, "بروز خطا در بار گزاري اطلاعات.")
            Return Result
        End Try

    End Function

    ''' <summary>
    ''' Clears the entity objects held in Tags; ClearData does not touch Tags, so after a failed
    ''' load both are called.
    ''' </summary>
    Private Sub ClearTag()
        Me.txtIdForosh.Tag = Nothing
        Me.txtKharidar.Tag = Nothing
        Me.txtNerkhForoshande.Tag = Nothing
        Me.txtNerkhForoshandeEjare.Tag = Nothing
        Me.txtNerkhKharidar.Tag = Nothing
        Me.txtNerkhKharidarEjare.Tag = Nothing
        Me.txtKarshenas.Tag = Nothing
        Me.txtNerkhKarshenas.Tag = Nothing
    End Sub

    ''' <summary>
    ''' Text boxes are emptied, masked prices are set to 0, checks are unticked and both rate lists
    ''' are emptied.
    ''' </summary>
    Private Sub ClearData()
        txtAddressMelk.Clear()
        txtIdForosh.Clear()
        TxtAddressForoshande.Clear()
        TxtForoshandePhone.Clear()
        txtForoshandeMobil.Clear()
        txtForoshande.Clear()
        txtForoshandeFax.Clear()
        txtKharidar.Clear()
        txtKharidarFax.Clear()
        txtKharidarMobil.Clear()
        TxtKharidarPhone.Clear()
        TxtAddressKharidar.Clear()
        txtDesc.Clear()

        ' The masked editors take the value 0 rather than an empty string, so they show a numeric
        ' zero.
        UltraMskPriceKol.Text = 0
        UltraMskPriceKolEjare.Text = 0
        UltraMskPriceNerkhForoshande.Text = 0
        UltraMskPriceNerkhForoshandeEjare.Text = 0
        UltraMskSabetForooshande.Text = 0
        UltraMskPriceNerkhKharidar.Text = 0
        UltraMskPriceNerkhKharidarEjare.Text = 0
        UltraMskSabetKharidar.Text = 0
        CheckForoshandeNerkh.Checked = False
        CheckForoshandeNerkhEjare.Checked = False
        CheckForoshandeSabet.Checked = False
        CheckKharidarNerkh.Checked = False
        CheckKharidarNerkhEjare.Checked = False
        CheckKharidarSabet.Checked = False
        ' Empties the rate lists that LoadData fills from FindNerkh.
        ArrayOfListViewForoshande.Clear()
        ArrayOfListViewKharidar.Clear()
        txtKarshenas.Clear()
        UltraMskPriceNerkhKarshenas.Text = 0
        UltraMskPriceKolKarshenas.Text = 0
        UltraMskSabetKarshenas.Text = 0
        txtNerkhKarshenas.Clear()
        CheckKharidarNerkh.Checked = False
        CheckKharidarSabet.Checked = False
        CheckKarshenasNerkh.Checked = False
        CheckKarshenasSabet.Checked = False
    End Sub

End Class
