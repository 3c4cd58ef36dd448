Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

' What only these tests use; the message boxes are answered by ../Shared/Ui.vb. The rows a test needs
' (persons, listings, experts, cashiers ...) are written with SQL.
Public Module DealsUi
    Public Const SalId As String = "1405"

    Public Function Table(ByVal Sql As String, ByVal ParamArray NameValue() As Object) As DataTable
        Using Cn As New SqlConnection(ConnStr)
            Using Da As New SqlDataAdapter(Sql, Cn)
                For I As Integer = 0 To NameValue.Length - 1 Step 2
                    Da.SelectCommand.Parameters.AddWithValue(CStr(NameValue(I)), If(NameValue(I + 1), DBNull.Value))
                Next
                Dim Dt As New DataTable
                Da.Fill(Dt)
                Return Dt
            End Using
        End Using
    End Function

    ''' <summary>Runs an INSERT and returns the new row's Id.</summary>
    Public Function Insert(ByVal Sql As String, ByVal ParamArray NameValue() As Object) As Decimal
        Return CDec(Scalar(Sql & "; SELECT SCOPE_IDENTITY()", NameValue))
    End Function

    ''' <summary>A name no other row has: the tests share the database with the program.</summary>
    Public Function UniqueName(ByVal Prefix As String) As String
        Return Prefix & " " & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    Public Function NewPerson(ByVal Family As String) As RequireClass.SaveItem.PublicPersonsSaveItem
        Dim P As New RequireClass.SaveItem.PublicPersonsSaveItem
        P.Name = "آزمون"
        P.Family = UniqueName(Family)
        P.Id = Insert("INSERT INTO tblPersons (Name, Family, TelNumber1, TelNumber2, FaxNumber, Mobil, Address, Description) VALUES (@n, @f, '111', '', '', '0912', 'تهران', '')", "@n", P.Name, "@f", P.Family)
        P.FN_LN = P.Name & " " & P.Family
        P.TelNumber1 = "111"
        P.TelNumber2 = ""
        P.FaxNumber = ""
        P.Mobil = "0912"
        P.Address = "تهران"
        Return P
    End Function

    Public Function NewKarshenas() As RequireClass.SaveItem.PublicKarshenasSaveItem
        Dim K As New RequireClass.SaveItem.PublicKarshenasSaveItem
        K.Name = "كارشناس"
        K.Family = UniqueName("آزمون")
        K.Id = Insert("INSERT INTO tblKarshenas (Name, Family, TelNumber1, TelNumber2, FaxNumber, Mobil, Address, Description) VALUES (@n, @f, '', '', '', '', '', '')", "@n", K.Name, "@f", K.Family)
        K.FN_LN = K.Name & " " & K.Family
        Return K
    End Function

    Public Function NewCashier() As RequireClass.SaveItem.PublicCashierSaveItem
        Dim C As New RequireClass.SaveItem.PublicCashierSaveItem
        C.Name = "صندوق"
        C.Family = UniqueName("آزمون")
        C.Id = Insert("INSERT INTO tblCashier (Name, Family) VALUES (@n, @f)", "@n", C.Name, "@f", C.Family)
        C.FN_LN = C.Name & " " & C.Family
        Return C
    End Function

    Public Function NewNerkhKarshenas(ByVal Percent As Decimal) As RequireClass.SaveItem.PublicNerkhKarshenasSaveItem
        Dim N As New RequireClass.SaveItem.PublicNerkhKarshenasSaveItem
        N.Name = Percent
        N.Id = Insert("INSERT INTO tblNerkhKarshenas (Name) VALUES (@n)", "@n", Percent)
        Return N
    End Function

    ''' <summary>A property for sale (IdSaleStatus 1) of a new owner.</summary>
    Public Function NewListing() As RequireClass.SaveItem.PublicFacilityHomeStaticSaveItem
        Dim Owner As RequireClass.SaveItem.PublicPersonsSaveItem = NewPerson("مالك")
        Dim L As New RequireClass.SaveItem.PublicFacilityHomeStaticSaveItem
        L.AddressMelk = UniqueName("خيابان")
        L.Id = Insert("INSERT INTO tblFacilityHome (Address, IdPersons, IdSaleStatus) VALUES (@a, @p, 1)", "@a", L.AddressMelk, "@p", Owner.Id)
        L.Persons = Owner
        Return L
    End Function

    Public Function Find(ByVal Frm As Control, ByVal Name As String) As Control
        Dim Found() As Control = Frm.Controls.Find(Name, True)
        Assert.True(Found.Length > 0, Frm.Name & " has no control " & Name)
        ' The form's own control, not the one of the same name inside a user control (UcKarshenasCalc).
        For Each C As Control In Found
            Dim P As Control = C.Parent
            While P IsNot Nothing AndAlso P IsNot Frm AndAlso Not TypeOf P Is UserControl
                P = P.Parent
            End While
            If P Is Frm Then Return C
        Next
        Return Found(0)
    End Function

    Public Function Lv(ByVal Frm As Form) As ListView
        Return CType(Find(Frm, "LVData"), ListView)
    End Function

    Public Sub SetText(ByVal Frm As Control, ByVal Name As String, ByVal Text As String)
        Find(Frm, Name).Text = Text
    End Sub

    Public Sub SetPicked(ByVal Frm As Control, ByVal Name As String, ByVal Text As String, ByVal Tag As Object)
        Dim C As Control = Find(Frm, Name)
        C.Text = Text
        C.Tag = Tag
    End Sub

    Public Sub Check(ByVal Frm As Control, ByVal Name As String, ByVal Value As Boolean)
        CType(Find(Frm, Name), CheckBox).Checked = Value
    End Sub

    ''' <summary>Shows a form (its Load runs) and lets it settle; the boxes it opens are answered.</summary>
    Public Function Open(Of T As Form)(ByVal Frm As T) As T
        Answering(Sub()
                      Frm.Show()
                      Application.DoEvents()
                  End Sub)
        Return Frm
    End Function

    ''' <summary>
    ''' Runs Action (which opens the picker list form FormName as a dialog): in the picker the row
    ''' that Match accepts is chosen as its "select" item does (the form's Tag = the selected rows,
    ''' then it closes). Message boxes meanwhile are answered OK.
    ''' </summary>
    Public Sub Picking(ByVal Action As Action, ByVal FormName As String, ByVal Match As Func(Of ListViewItem, Boolean))
        Messages.Clear()
        Dim Picked As Boolean = False
        Using Tm As New Timer()
            Tm.Interval = 50
            AddHandler Tm.Tick, Sub()
                                    For Each F As Form In Application.OpenForms
                                        If F.GetType().Name = "frmMessageBox" AndAlso F.Visible AndAlso F.Modal Then
                                            Dim Lbl() As Control = F.Controls.Find("lblMessage", True)
                                            Messages.Add(F.Text & ": " & If(Lbl.Length > 0, Lbl(0).Text, ""))
                                            F.DialogResult = DialogResult.OK
                                            Exit For
                                        End If
                                        If Not Picked AndAlso String.Equals(F.GetType().Name, FormName, StringComparison.OrdinalIgnoreCase) AndAlso F.Visible AndAlso F.Modal Then
                                            Dim L As ListView = Lv(F)
                                            For Each Itm As ListViewItem In L.Items
                                                Itm.Selected = Match(Itm)
                                            Next
                                            Picked = True
                                            F.Tag = If(L.SelectedItems.Count > 0, L.SelectedItems, Nothing)
                                            F.Close()
                                            Exit For
                                        End If
                                    Next
                                End Sub
            Tm.Start()
            Action()
            Tm.Stop()
        End Using
        Assert.True(Picked, FormName & " was not opened")
    End Sub

    ''' <summary>Clicks a picker button (its handler opens FormName) and picks the row whose Tag has this Id.</summary>
    Public Sub PickById(ByVal Frm As Object, ByVal Handler As String, ByVal FormName As String, ByVal Id As Object)
        Dim M As MethodInfo = Frm.GetType().GetMethod(Handler, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        Assert.True(M IsNot Nothing, Frm.GetType().Name & " has no " & Handler)
        Picking(Sub() M.Invoke(Frm, New Object() {Frm, EventArgs.Empty}), FormName,
                Function(Itm) Itm.Tag IsNot Nothing AndAlso CDec(CallByName(Itm.Tag, "Id", CallType.Get)) = CDec(Id))
    End Sub

    ''' <summary>
    ''' Fills the exchange form's first steps: two new listings, a new expert, a contract number and
    ''' the prices 3,000,000,000 and 2,000,000,000 (their KeyUp makes the difference 1,000,000,000).
    ''' Returns the first listing, by which the saved exchange is found.
    ''' </summary>
    Public Function FillExchange(ByVal Frm As Form) As RequireClass.SaveItem.PublicFacilityHomeStaticSaveItem
        Dim Listing1 As RequireClass.SaveItem.PublicFacilityHomeStaticSaveItem = NewListing()
        Dim Listing2 As RequireClass.SaveItem.PublicFacilityHomeStaticSaveItem = NewListing()
        Dim Expert As RequireClass.SaveItem.PublicKarshenasSaveItem = NewKarshenas()
        SetPicked(Frm, "txtIdForosh1", CStr(Listing1.Id), Listing1)
        SetPicked(Frm, "txtIdForosh2", CStr(Listing2.Id), Listing2)
        SetPicked(Frm, "txtKarshenas", Expert.FN_LN, Expert)
        SetText(Frm, "TxtShomare", UniqueName("م"))
        SetText(Frm, "UltraMskPriceKol1", "3000000000")
        SetText(Frm, "UltraMskPriceKol2", "2000000000")
        CallMember(Frm, "UltraMskPrice_KeyUp", Find(Frm, "UltraMskPriceKol2"), KeyArgs())
        Return Listing1
    End Function

    ''' <summary>The key a KeyUp handler of an amount box is given (a digit typed).</summary>
    Public Function KeyArgs() As KeyEventArgs
        Return New KeyEventArgs(Keys.D0)
    End Function

    ''' <summary>Runs a handler of the form (also a Private one, as its control's event would) answering the boxes it opens.</summary>
    Public Sub Raise(ByVal Frm As Object, ByVal Handler As String, Optional ByVal Args As EventArgs = Nothing)
        Dim M As MethodInfo = Frm.GetType().GetMethod(Handler, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        Assert.True(M IsNot Nothing, Frm.GetType().Name & " has no " & Handler)
        Answering(Sub() M.Invoke(Frm, New Object() {Frm, If(Args, EventArgs.Empty)}))
    End Sub

    ''' <summary>Calls a method of the form (also a Private one).</summary>
    Public Function CallMember(ByVal Frm As Object, ByVal Name As String, ByVal ParamArray Args() As Object) As Object
        Dim M As MethodInfo = Frm.GetType().GetMethod(Name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        Assert.True(M IsNot Nothing, Frm.GetType().Name & " has no " & Name)
        Dim R As Object = Nothing
        Answering(Sub() R = M.Invoke(Frm, Args))
        Return R
    End Function

    ''' <summary>Selects exactly this row.</summary>
    Public Sub SelectOnly(ByVal List As ListView, ByVal Itm As ListViewItem)
        For Each Other As ListViewItem In List.Items
            Other.Selected = False
        Next
        Itm.Selected = True
    End Sub

    ''' <summary>The voucher's rows as "Kol:Bedehkar:Bestankar" sorted, for comparing.</summary>
    Public Function SanadRows(ByVal IdSanad As Object) As List(Of String)
        Dim L As New List(Of String)
        For Each R As DataRow In Table("SELECT IdKol, Bedehkar, Bestankar FROM tblSanadDetails WHERE IdSanad = @id", "@id", IdSanad).Rows
            L.Add(CInt(R("IdKol")) & ":" & CDec(R("Bedehkar")).ToString("0") & ":" & CDec(R("Bestankar")).ToString("0"))
        Next
        L.Sort()
        Return L
    End Function

    ''' <summary>True when the voucher's debits equal its credits.</summary>
    Public Function Balanced(ByVal IdSanad As Object) As Boolean
        Dim Dt As DataTable = Table("SELECT SUM(Bedehkar) AS Bed, SUM(Bestankar) AS Bes FROM tblSanadDetails WHERE IdSanad = @id", "@id", IdSanad)
        Return CDec(Dt.Rows(0)("Bed")) = CDec(Dt.Rows(0)("Bes"))
    End Function
End Module
