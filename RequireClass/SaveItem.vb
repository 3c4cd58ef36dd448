' Plain data classes that the forms fill field by field and pass to the loading / saving code.
Namespace SaveItem

    ''' <summary>
    ''' Every property except FileType is typed Object, so it accepts whatever the caller assigns.
    ''' Only Description and Name start as an empty string. FileType, FSize, MCDate and PIC start as
    ''' Nothing until filled.
    ''' </summary>
    Public Class FileSaveItem
        Public Property Description As Object = ""
        Public Property FileType As String
        Public Property FSize As Object
        Public Property MCDate As Object
        Public Property Name As Object = ""
        Public Property PIC As Object

        ''' <summary>
        ''' Name is typed Object, so it goes through NzStr to produce the String that ToString must
        ''' return. An item whose Name was never set hands NzStr its empty-string default rather
        ''' than Nothing. A WinForms ListBox or ComboBox with no DisplayMember shows an added
        ''' object's ToString, so such a control would show this text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return NzStr(Name)
        End Function
    End Class

    ''' <summary>
    ''' A plain Id/Name pair with no nested objects. PublicShobeSaveItem starts its Bank property as
    ''' a fresh instance of this class.
    ''' </summary>
    Public Class PublicBankSaveItem
        Public Property Id As Object
        Public Property Name As Object = ""

        Public Overrides Function ToString() As String
            Return NzStr(Name)
        End Function
    End Class

    ''' <summary>
    ''' The Mantaghe initializer builds a PublicMantagheSaveItem. That object's initializer builds a
    ''' PublicShahrSaveItem, which in turn builds a PublicOstanSaveItem. So one New here allocates
    ''' three further objects.
    ''' </summary>
    Public Class PublicBolvarSaveItem
        Public Property Id As Object
        ''' <summary>
        ''' Every new instance starts with a PublicMantagheSaveItem here, but the property is typed
        ''' Object. Reading Mantaghe.Id therefore needs a cast to that class or late binding, and
        ''' the compiler does not stop another type being assigned.
        ''' </summary>
        Public Property Mantaghe As Object = New PublicMantagheSaveItem
        Public Property Name As Object = ""

        Public Overrides Function ToString() As String
            Return NzStr(Name)
        End Function
    End Class

    ''' <summary>
    ''' Name, Family and FN_LN are three separate Object fields, each starting as an empty string.
    ''' ToString uses Name alone, so two cashiers with the same Name but different Family turn into
    ''' the same text.
    ''' </summary>
    Public Class PublicCashierSaveItem
        Public Property Family As Object = ""
        Public Property FN_LN As Object = ""
        Public Property Id As Object
        Public Property Name As Object = ""

        Public Overrides Function ToString() As String
            Return NzStr(Name)
        End Function
    End Class

    ''' <summary>
    ''' All three step values lack initializers, so an unfilled instance holds Nothing in each.
    ''' There is no ToString override, so converting it to text gives the type's full name, as
    ''' Object.ToString does for every class here without an override.
    ''' </summary>
    Public Class PublicConditionsSaveItem
        Public Property DateStep As Object
        Public Property IncreaseStep As Object
        Public Property PriceStep As Object
    End Class

    ''' <summary>
    ''' Four String settings that start as Nothing, not as empty strings. The same three RDown*
    ''' names appear again in PublicSaveCoPro.
    ''' </summary>
    Public Class PublicCustomizeSaveItem
        Public Property RDownCenter As String
        Public Property RDownLeft As String
        Public Property RDownRight As String
        Public Property SharePathToDefault As String
    End Class

    ''' <summary>
    ''' Unlike most classes here, Id and PriceDaryafti are Decimal. An untouched instance reads 0
    ''' for both rather than Nothing, so a zero Id cannot be told apart from one that was never set.
    ''' </summary>
    Public Class PublicDaryaftEjareSaveItem
        ''' <summary>
        ''' Property initializers run once per construction. Each instance therefore gets its own
        ''' PublicCashierSaveItem and two separate PublicPersonsSaveItem objects for Malek and
        ''' Mostajer, and filling Malek never alters Mostajer.
        ''' </summary>
        Public Property Cashier As Object = New PublicCashierSaveItem
        Public Property DateSabt As Object
        Public Property Description As String = ""
        Public Property Id As Decimal
        Public Property Malek As Object = New PublicPersonsSaveItem
        Public Property Mostajer As Object = New PublicPersonsSaveItem
        Public Property PriceDaryafti As Decimal
        ''' <summary>
        ''' TelMalek and TelMostajer are held apart from the person objects. They can hold a number
        ''' different from any phone field inside Malek or Mostajer, and nothing here keeps the two
        ''' in step.
        ''' </summary>
        Public Property TelMalek As Object = ""
        Public Property TelMostajer As Object = ""
        Public Property UserEditor As Object
    End Class

    ''' <summary>
    ''' Field for field the same as PublicPardakhtKarshenasSaveItem, plus Persons and TelPersons. Id
    ''' and PriceDaryafti are Object here, so unset values are Nothing, not 0.
    ''' </summary>
    Public Class PublicDaryaftKomisiyounSaveItem
        Public Property Cashier As Object = New PublicCashierSaveItem
        Public Property DateSabt As Object
        Public Property Description As Object = ""
        Public Property Id As Object
        ''' <summary>
        ''' There are seven IdSabte* slots, one named after each PublicSabte*SaveItem class in this
        ''' file. Nothing in the class ties them to MoameleId or MoameleType, so the caller decides
        ''' which slots are filled.
        ''' </summary>
        Public Property IdSabteChangeMelk As Object
        Public Property IdSabteMelk As Object
        Public Property IdSabtePhone As Object
        Public Property IdSabtePishForoosh As Object
        Public Property IdSabteRahnEjare As Object
        Public Property IdSabteSarGhofli As Object
        Public Property IdSabteVam As Object
        Public Property MoameleId As Object
        ''' <summary>
        ''' MoameleType is the only String among these link fields and starts as Nothing, while the
        ''' Id fields around it are Object.
        ''' </summary>
        Public Property MoameleType As String
        Public Property Persons As Object = New PublicPersonsSaveItem
        Public Property PriceDaryafti As Object
        Public Property TelPersons As Object = ""
        Public Property UserEditor As Object
    End Class

    ''' <summary>
    ''' No member has an initializer, so each takes its type's default. Booleans start False, the
    ''' two Len* Integers start at 0, and Strings start as Nothing. DataType and IdType start at
    ''' whichever enum member has the value 0.
    ''' </summary>
    Public Class PublicDataTypeForColumn
        Public Property AsDescriptionForString As Boolean
        Public Property ColumnName As String
        ''' <summary>
        ''' DataType and IdType share one enum type, so the column's own type and its IdType are
        ''' chosen from the same set of values.
        ''' </summary>
        Public Property DataType As CssEnum.ShareCssEnum.DataType
        Public Property FixedCondition As String
        Public Property IdName As String
        Public Property IdType As CssEnum.ShareCssEnum.DataType
        Public Property IsCombo As Boolean
        Public Property LenMultiLineForString As Integer
        Public Property LenString As Integer
        Public Property ShowCombo As String
        Public Property Tag3 As Object
        Public Property tblNameOrViewName As String
    End Class

    ''' <summary>
    ''' UserEditor is Object while UserEditorForNerkh is String, so the two editor fields need
    ''' different handling of unset values. FlagForNerkh defaults to False.
    ''' </summary>
    Public Class PublicDateGhatiSaveItem
        Public Property DateGhati As Object
        Public Property FlagForNerkh As Boolean
        Public Property Id As Object
        Public Property UserEditor As Object
        Public Property UserEditorForNerkh As String
    End Class

    ''' <summary>
    ''' Facility starts as a new PublicFacilitySaveItem, so each detail item carries its own parent
    ''' object rather than one shared with other details. ViewFacility has no initializer and stays
    ''' Nothing until set.
    ''' </summary>
    Public Class PublicFacilityDetailsSaveItem
        Public Property Facility As Object = New PublicFacilitySaveItem
        Public Property Id As Object
        Public Property Name As Object = ""
        Public Property ViewFacility As Object

        ''' <summary>
        ''' Like the other overrides here, this returns only what NzStr makes of Name. Facility and
        ''' ViewFacility do not affect the text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return NzStr(Name)
        End Function
    End Class

    ''' <summary>
    ''' One New allocates twelve further objects besides itself. There are eight nested items
    ''' directly (HomeStatus, Jahat, Karbari, MelkType, Nama, Persons, SaleStatus, Street), plus the
    ''' Bolvar, Mantaghe, Shahr and Ostan objects that Street's initializer chain builds.
    ''' </summary>
    Public Class PublicFacilityHomeStaticSaveItem
        Public Property Address As Object = ""
        Public Property AddressMelk As Object = ""
        Public Property AgeMelk As Object
        Public Property Area As Object
        Public Property Balcony As Object
        Public Property Basement As Object
        Public Property BedRooms As Object
        Public Property DateForosh As Object
        Public Property Density As Object
        Public Property Desc As Object = ""
        Public Property Eslahi As Object
        Public Property Estates As Object
        ''' <summary>
        ''' HomeStatus and SaleStatus each start as their own PublicTwoSaveItem instance. That
        ''' Id/Name pair also backs every other *Status property in this file.
        ''' </summary>
        Public Property HomeStatus As Object = New PublicTwoSaveItem
        Public Property Id As Object
        Public Property Infrastructure As Object
        Public Property Jahat As Object = New PublicJahatSaveItem
        Public Property Karbari As Object = New PublicKarbariSaveItem
        Public Property Length As Object
        Public Property MelkType As Object = New PublicMelkTypeSaveItem
        ''' <summary>
        ''' MetrMinPrice and PriceMin exist here but not in PublicPishForooshStaticSaveItem, which
        ''' otherwise repeats most of this class's fields.
        ''' </summary>
        Public Property MetrMinPrice As Object
        Public Property MetrPrice As Object
        Public Property Nama As Object = New PublicNamaSaveItem
        ''' <summary>
        ''' NameMantaghe is a free-text field separate from the PublicMantagheSaveItem reached
        ''' through Street and Bolvar. Nothing here keeps the two consistent.
        ''' </summary>
        Public Property NameMantaghe As Object = ""
        Public Property OfStates As Object
        Public Property OfUnits As Object
        Public Property Okaziyon As Object
        Public Property Persons As Object = New PublicPersonsSaveItem
        Public Property Price As Object
        Public Property PriceMin As Object
        Public Property PriceVam As Object
        Public Property SaleStatus As Object = New PublicTwoSaveItem
        Public Property Sanad As Object
        Public Property Service As Object
        Public Property Street As Object = New PublicStreetSaveItem
        ''' <summary>
        ''' Tel and TelNumber are both Object fields starting as empty strings. The Persons object
        ''' carries its own TelNumber1 and TelNumber2 as well.
        ''' </summary>
        Public Property Tel As Object = ""
        Public Property TelNumber As Object = ""
        Public Property Units As Object
        Public Property UserEditor As Object
        Public Property Vam As Object
        Public Property Width As Object
        Public Property Yard As Object
        Public Property YardFree As Object
    End Class

    ''' <summary>
    ''' TypeFacility has no initializer, so it is Nothing until set, while Name starts as an empty
    ''' string.
    ''' </summary>
    Public Class PublicFacilitySaveItem
        Public Property Id As Object
        Public Property Name As Object = ""
        Public Property TypeFacility As Object

        Public Overrides Function ToString() As String
            Return NzStr(Name)
        End Function
    End Class

    ''' <summary>
    ''' Only two Decimal ids, both defaulting to 0. PublicKharidHomeSaveItem,
    ''' PublicPishForooshSaveItem, PublicRahnEjareForOrderHomeSaveItem and
    ''' PublicRahnEjareHomeSaveItem hold the same pair. Being distinct classes, none can be passed
    ''' where another is declared.
    ''' </summary>
    Public Class PublicForoshHomeSaveItem
        Public Property IdFacility As Decimal
        Public Property IdFacilityDetails As Decimal
    End Class

    ''' <summary>
    ''' Another bare Id/Name pair. Id starts as Nothing and Name as an empty string.
    ''' </summary>
    Public Class PublicHazineSaveItem
        Public Property Id As Object
        Public Property Name As Object = ""

        Public Overrides Function ToString() As String
            Return NzStr(Name)
        End Function
    End Class

    ''' <summary>
    ''' CashierD and CashierP each get their own PublicCashierSaveItem. The two ends of the record
    ''' share one object only if the caller assigns the same instance to both.
    ''' </summary>
    Public Class PublicJabejaeaSandoghSaveItem
        Public Property CashierD As Object = New PublicCashierSaveItem
        Public Property CashierP As Object = New PublicCashierSaveItem
        Public Property DateSabt As Object
        Public Property Description As Object = ""
        Public Property Id As Object
        Public Property PriceDaryafti As Object
        Public Property UserEditor As Object
    End Class

    ''' <summary>
    ''' Holds no nested objects. The Facility classes start their Jahat property as a fresh instance
    ''' of this class.
    ''' </summary>
    Public Class PublicJahatSaveItem
        Public Property Id As Object
        Public Property Name As Object = ""

        Public Overrides Function ToString() As String
            Return NzStr(Name)
        End Function
    End Class

    Public Class PublicKarbariSaveItem
        Public Property Id As Object
        Public Property Name As Object = ""

        Public Overrides Function ToString() As String
            Return NzStr(Name)
        End Function
    End Class

    ''' <summary>
    ''' Unlike PublicPersonsSaveItem, only Family, FN_LN, Id and Name are Object here. The other
    ''' contact fields are String, so any value assigned to them must convert to String. Under
    ''' Option Strict Off, DBNull.Value does not convert and throws InvalidCastException.
    ''' </summary>
    Public Class PublicKarshenasSaveItem
        Public Property Address As String = ""
        Public Property Description As String = ""
        Public Property Family As Object = ""
        Public Property FaxNumber As String = ""
        Public Property FN_LN As Object = ""
        Public Property Id As Object
        Public Property Mobil As String = ""
        Public Property Name As Object = ""
        Public Property TelNumber1 As String = ""
        Public Property TelNumber2 As String = ""

        Public Overrides Function ToString() As String
            Return NzStr(Name)
        End Function
    End Class

    ''' <summary>
    ''' Ranges are kept as separate Min/Max fields for Infrastructure and Price. Nothing here checks
    ''' that a Min does not exceed its Max.
    ''' </summary>
    Public Class PublicKharidFacilityHomeStaticSaveItem
        Public Property BedRooms As Object
        Public Property DateKharid As Object
        Public Property Desc As Object = ""
        Public Property Id As Object
        Public Property InfrastructureMax As Object
        Public Property InfrastructureMin As Object
        Public Property KharidStatus As Object = New PublicTwoSaveItem
        ''' <summary>
        ''' Points at a PublicMantagheSaveItem directly rather than through a Street chain. A new
        ''' instance still builds the Shahr and Ostan objects beneath it.
        ''' </summary>
        Public Property Mantaghe As Object = New PublicMantagheSaveItem
        Public Property MelkType As Object = New PublicMelkTypeSaveItem
        Public Property Persons As Object = New PublicPersonsSaveItem
        Public Property PriceMax As Object
        Public Property PriceMin As Object
        Public Property Tel As Object = ""
        Public Property UserEditor As Object
    End Class

    Public Class PublicKharidHomeSaveItem
        Public Property IdFacility As Decimal
        Public Property IdFacilityDetails As Decimal
    End Class

    ''' <summary>
    ''' PriceMin and PriceMax are Object here and start as Nothing, whereas PublicPhoneSaveItem
    ''' types its pair as Decimal starting at 0.
    ''' </summary>
    Public Class PublicKharidPhoneSaveItem
        Public Property DateOperation As Object
        Public Property Description As Object = ""
        Public Property Id As Object
        Public Property Mantaghe As Object = New PublicMantagheSaveItem
        Public Property Persons As Object = New PublicPersonsSaveItem
        Public Property PriceMax As Object
        Public Property PriceMin As Object
        Public Property SaleStatus As Object = New PublicTwoSaveItem
        Public Property Tel As Object = ""
        Public Property UserEditor As Object
    End Class

    ''' <summary>
    ''' Two ranges, AreaMin/AreaMax and PriceMin/PriceMax, each left unchecked against the other
    ''' bound.
    ''' </summary>
    Public Class PublicKharidSarGhofliSaveItem
        Public Property AreaMax As Object
        Public Property AreaMin As Object
        Public Property DateOperation As Object
        Public Property Description As Object = ""
        Public Property Id As Object
        Public Property Mantaghe As Object = New PublicMantagheSaveItem
        Public Property Persons As Object = New PublicPersonsSaveItem
        Public Property PriceMax As Object
        Public Property PriceMin As Object
        Public Property SarGhofliStatus As Object = New PublicTwoSaveItem
        Public Property Tel As Object = ""
        Public Property UserEditor As Object
    End Class

    ''' <summary>
    ''' Two ranges: PriceMin/PriceMax and PriceVamMin/PriceVamMax. Nothing here relates either pair
    ''' to the other.
    ''' </summary>
    Public Class PublicKharidVamSaveItem
        Public Property DateOperation As Object
        Public Property Description As Object = ""
        Public Property Id As Object
        Public Property Persons As Object = New PublicPersonsSaveItem
        Public Property PriceMax As Object
        Public Property PriceMin As Object
        Public Property PriceVamMax As Object
        Public Property PriceVamMin As Object
        Public Property SaleStatus As Object = New PublicTwoSaveItem
        Public Property Tel As Object = ""
        Public Property UserEditor As Object
    End Class

    ''' <summary>
    ''' Sits between Bolvar and Shahr in the chain that Street starts. Its Shahr initializer builds
    ''' a PublicShahrSaveItem, which builds a PublicOstanSaveItem.
    ''' </summary>
    Public Class PublicMantagheSaveItem
        Public Property Id As Object
        Public Property Name As Object = ""
        Public Property Shahr As Object = New PublicShahrSaveItem

        Public Overrides Function ToString() As String
            Return NzStr(Name)
        End Function
    End Class

    ''' <summary>
    ''' A plain Id/Name pair; the Facility and Kharid classes start their MelkType property as a
    ''' fresh one.
    ''' </summary>
    Public Class PublicMelkTypeSaveItem
        Public Property Id As Object
        Public Property Name As Object = ""

        Public Overrides Function ToString() As String
            Return NzStr(Name)
        End Function
    End Class

    ''' <summary>
    ''' A plain Id/Name pair; the three Facility-style classes start their Nama property with one.
    ''' </summary>
    Public Class PublicNamaSaveItem
        Public Property Id As Object
        Public Property Name As Object = ""

        Public Overrides Function ToString() As String
            Return NzStr(Name)
        End Function
    End Class

    ''' <summary>
    ''' Kasr is an Object starting as an empty string. MakhrajKasr and SoratKasr are Strings
    ''' starting as Nothing. There is no ToString override, so text conversion gives the type name.
    ''' </summary>
    Public Class PublicNerkhEjareSaveItem
        Public Property Id As Object
        Public Property Kasr As Object = ""
        Public Property MakhrajKasr As String
        Public Property SoratKasr As String
    End Class

    ''' <summary>
    ''' ActiveDeActive has no initializer and is Object, so it is Nothing until a caller sets it.
    ''' </summary>
    Public Class PublicNerkhGroupSaveItem
        Public Property ActiveDeActive As Object
        Public Property Id As Object
        Public Property Name As Object = ""

        Public Overrides Function ToString() As String
            Return NzStr(Name)
        End Function
    End Class

    Public Class PublicNerkhKarshenasSaveItem
        Public Property Id As Object
        Public Property Name As Object = ""

        Public Overrides Function ToString() As String
            Return NzStr(Name)
        End Function
    End Class

    ''' <summary>
    ''' NerkhGroup starts as its own PublicNerkhGroupSaveItem. PriceAz, PriceNerkh, PriceTa and
    ''' PriceTajamo start as Nothing, and nothing here relates them to each other.
    ''' </summary>
    Public Class PublicNerkhSaveItem
        Public Property Id As Object
        Public Property Name As Object = ""
        Public Property NerkhGroup As Object = New PublicNerkhGroupSaveItem
        Public Property PriceAz As Object
        Public Property PriceNerkh As Object
        Public Property PriceTa As Object
        Public Property PriceTajamo As Object

        Public Overrides Function ToString() As String
            Return NzStr(Name)
        End Function
    End Class

    ''' <summary>
    ''' The end of the Street, Bolvar, Mantaghe, Shahr chain; it holds no further reference, so
    ''' building one allocates nothing else.
    ''' </summary>
    Public Class PublicOstanSaveItem
        Public Property Id As Object
        Public Property Name As Object = ""

        Public Overrides Function ToString() As String
            Return NzStr(Name)
        End Function
    End Class

    ''' <summary>
    ''' Field for field the same as PublicDaryaftEjareSaveItem, including Decimal Id and
    ''' PriceDaryafti that default to 0. Cashier, Malek and Mostajer again start as separate
    ''' instances.
    ''' </summary>
    Public Class PublicPardakhtEjareSaveItem
        Public Property Cashier As Object = New PublicCashierSaveItem
        Public Property DateSabt As Object
        Public Property Description As String = ""
        Public Property Id As Decimal
        Public Property Malek As Object = New PublicPersonsSaveItem
        Public Property Mostajer As Object = New PublicPersonsSaveItem
        Public Property PriceDaryafti As Decimal
        Public Property TelMalek As Object = ""
        Public Property TelMostajer As Object = ""
        Public Property UserEditor As Object
    End Class

    ''' <summary>
    ''' The same fields as PublicDaryaftKomisiyounSaveItem without Persons and TelPersons. Cashier
    ''' is the only nested object a new instance builds.
    ''' </summary>
    Public Class PublicPardakhtKarshenasSaveItem
        Public Property Cashier As Object = New PublicCashierSaveItem
        Public Property DateSabt As Object
        Public Property Description As Object = ""
        Public Property Id As Object
        Public Property IdSabteChangeMelk As Object
        Public Property IdSabteMelk As Object
        Public Property IdSabtePhone As Object
        Public Property IdSabtePishForoosh As Object
        Public Property IdSabteRahnEjare As Object
        Public Property IdSabteSarGhofli As Object
        Public Property IdSabteVam As Object
        Public Property MoameleId As Object
        Public Property MoameleType As String
        Public Property PriceDaryafti As Object
        Public Property UserEditor As Object
    End Class

    ''' <summary>
    ''' Every field is Object, and every field but Id starts as an empty string. An unfilled person
    ''' therefore has Id Nothing while all its text fields hold an empty string.
    ''' </summary>
    Public Class PublicPersonsSaveItem
        Public Property Address As Object = ""
        Public Property Description As Object = ""
        Public Property Family As Object = ""
        Public Property FaxNumber As Object = ""
        Public Property FN_LN As Object = ""
        Public Property Id As Object
        Public Property Mobil As Object = ""
        Public Property Name As Object = ""
        Public Property TelNumber1 As Object = ""
        Public Property TelNumber2 As Object = ""

        Public Overrides Function ToString() As String
            Return NzStr(Name)
        End Function
    End Class

    ''' <summary>
    ''' PriceMin and PriceMax are Decimal defaulting to 0, unlike the Object ranges elsewhere. A new
    ''' instance builds Persons, SaleStatus and Street, and Street pulls in four more objects.
    ''' </summary>
    Public Class PublicPhoneSaveItem
        Public Property Address As Object = ""
        Public Property AddressMelk As Object = ""
        Public Property DateOperation As Object
        Public Property Description As String = ""
        Public Property Id As Object
        Public Property NameMantaghe As Object = ""
        Public Property Persons As Object = New PublicPersonsSaveItem
        Public Property PriceMax As Decimal
        Public Property PriceMin As Decimal
        Public Property PriceVam As Object
        Public Property SaleStatus As Object = New PublicTwoSaveItem
        Public Property Street As Object = New PublicStreetSaveItem
        Public Property Tel As Object = ""
        Public Property TelNumber As Object = ""
        Public Property UserEditor As Object
    End Class

    ''' <summary>
    ''' The same Decimal id pair as PublicForoshHomeSaveItem, both defaulting to 0.
    ''' </summary>
    Public Class PublicPishForooshSaveItem
        Public Property IdFacility As Decimal
        Public Property IdFacilityDetails As Decimal
    End Class

    ''' <summary>
    ''' Repeats PublicFacilityHomeStaticSaveItem without MetrMinPrice, PriceMin and Okaziyon, and
    ''' adds DateTahvil. Construction allocates the same twelve nested objects.
    ''' </summary>
    Public Class PublicPishForooshStaticSaveItem
        Public Property Address As Object = ""
        Public Property AddressMelk As Object = ""
        Public Property AgeMelk As Object
        Public Property Area As Object
        Public Property Balcony As Object
        Public Property Basement As Object
        Public Property BedRooms As Object
        Public Property DateForosh As Object
        Public Property DateTahvil As Object
        Public Property Density As Object
        Public Property Desc As Object = ""
        Public Property Eslahi As Object
        Public Property Estates As Object
        Public Property HomeStatus As Object = New PublicTwoSaveItem
        Public Property Id As Object
        Public Property Infrastructure As Object
        Public Property Jahat As Object = New PublicJahatSaveItem
        Public Property Karbari As Object = New PublicKarbariSaveItem
        Public Property Length As Object
        Public Property MelkType As Object = New PublicMelkTypeSaveItem
        Public Property MetrPrice As Object
        Public Property Nama As Object = New PublicNamaSaveItem
        Public Property NameMantaghe As Object = ""
        Public Property OfStates As Object
        Public Property OfUnits As Object
        Public Property Persons As Object = New PublicPersonsSaveItem
        Public Property Price As Object
        Public Property PriceVam As Object
        Public Property SaleStatus As Object = New PublicTwoSaveItem
        Public Property Sanad As Object
        Public Property Service As Object
        Public Property Street As Object = New PublicStreetSaveItem
        Public Property Tel As Object = ""
        Public Property TelNumber As Object = ""
        Public Property Units As Object
        Public Property UserEditor As Object
        Public Property Vam As Object
        Public Property Width As Object
        Public Property Yard As Object
        Public Property YardFree As Object
    End Class

    ''' <summary>
    ''' Drops MetrPrice, Price and Vam and adds the PriceRahn/PriceMinRahn and
    ''' PriceEjare/PriceMinEjare pairs. RahnEjareStatus takes SaleStatus's place, and a new instance
    ''' still builds twelve nested objects.
    ''' </summary>
    Public Class PublicRahnEjareFacilityHomeStaticSaveItem
        Public Property Address As Object = ""
        Public Property AddressMelk As Object = ""
        Public Property AgeMelk As Object
        Public Property Area As Object
        Public Property Balcony As Object
        Public Property Basement As Object
        Public Property BedRooms As Object
        Public Property DateForosh As Object
        Public Property Density As Object
        Public Property Desc As Object = ""
        Public Property Eslahi As Object
        Public Property Estates As Object
        Public Property HomeStatus As Object = New PublicTwoSaveItem
        Public Property Id As Object
        Public Property Infrastructure As Object
        Public Property Jahat As Object = New PublicJahatSaveItem
        Public Property Karbari As Object = New PublicKarbariSaveItem
        Public Property Length As Object
        Public Property MelkType As Object = New PublicMelkTypeSaveItem
        Public Property Nama As Object = New PublicNamaSaveItem
        Public Property NameMantaghe As Object = ""
        Public Property OfStates As Object
        Public Property OfUnits As Object
        Public Property Okaziyon As Object
        Public Property Persons As Object = New PublicPersonsSaveItem
        Public Property PriceEjare As Object
        Public Property PriceMinEjare As Object
        Public Property PriceMinRahn As Object
        Public Property PriceRahn As Object
        Public Property PriceVam As Object
        Public Property RahnEjareStatus As Object = New PublicTwoSaveItem
        Public Property Sanad As Object
        Public Property Service As Object
        Public Property Street As Object = New PublicStreetSaveItem
        Public Property Tel As Object = ""
        Public Property TelNumber As Object = ""
        Public Property Units As Object
        Public Property UserEditor As Object
        Public Property Width As Object
        Public Property Yard As Object
        Public Property YardFree As Object
    End Class

    ''' <summary>
    ''' Two ranges, PriceRahnMin/PriceRahnMax and PriceEjareMin/PriceEjareMax, with no checks
    ''' between bounds.
    ''' </summary>
    Public Class PublicRahnEjareForOrderFacilityHomeStaticSaveItem
        Public Property BedRooms As Object
        Public Property DateRahnEjare As Object
        Public Property Description As Object = ""
        Public Property Id As Object
        Public Property Infrastructure As Object
        Public Property Mantaghe As Object = New PublicMantagheSaveItem
        Public Property MelkType As Object = New PublicMelkTypeSaveItem
        Public Property Persons As Object = New PublicPersonsSaveItem
        Public Property PriceEjareMax As Object
        Public Property PriceEjareMin As Object
        Public Property PriceRahnMax As Object
        Public Property PriceRahnMin As Object
        Public Property RahnEjareForOrderStatus As Object = New PublicTwoSaveItem
        Public Property Tel As Object = ""
        Public Property UserEditor As Object
    End Class

    Public Class PublicRahnEjareForOrderHomeSaveItem
        Public Property IdFacility As Decimal
        Public Property IdFacilityDetails As Decimal
    End Class

    Public Class PublicRahnEjareHomeSaveItem
        Public Property IdFacility As Decimal
        Public Property IdFacilityDetails As Decimal
    End Class

    ''' <summary>
    ''' Id, IdSoftware and DefaultIndex are Decimal and start at 0. IdS is a separate String
    ''' starting as Nothing, and ReportFile is an untyped Object.
    ''' </summary>
    Public Class PublicReportFilesSaveItem
        Public Property DefaultIndex As Decimal
        Public Property Desc As String = ""
        Public Property Id As Decimal
        Public Property IdS As String
        Public Property IdSoftware As Decimal
        Public Property ReportFile As Object
        Public Property UserName As String
    End Class

    Public Class PublicReportHeaderProperticeSaveItem
        Public Property txtDynamic As String
        Public Property TxtStatic As String
    End Class

    ''' <summary>
    ''' Every member is strongly typed, with Decimals starting at 0. The Sabte classes keep their
    ''' matching PriceNerkhKarshenas and PriceNerkhSabetKarshenas as Object, so moving a value
    ''' between them needs a conversion.
    ''' </summary>
    Public Class PublicSVKarshenasCalc
        Public Property IdKarshenas As Decimal
        Public Property IdNerkhKarshenas As Decimal
        Public Property KarshenasName As String
        Public Property PriceNerkhKarshenas As Decimal
        Public Property PriceNerkhSabetKarshenas As Decimal
    End Class

    ''' <summary>
    ''' Shares DateStep and PriceStep with PublicConditionsSaveItem but has Descriptions, starting
    ''' as an empty string, where that class has IncreaseStep.
    ''' </summary>
    Public Class PublicSabteChangeMelkConditionsSaveItem
        Public Property DateStep As Object
        Public Property Descriptions As Object = ""
        Public Property PriceStep As Object
    End Class

    ''' <summary>
    ''' Holds two sellers and no Kharidar. One New allocates thirty-two further objects: each
    ''' Foroshande is 1 plus 12 nested, giving 26. Karshenas adds 1, NerkhForoshande and
    ''' NerkhKharidar add 2 each with their NerkhGroup, and NerkhKarshenas adds 1.
    ''' </summary>
    Public Class PublicSabteChangeMelkSaveItem
        Public Property DateSabt As Object
        Public Property Description As String = ""
        Public Property Foroshande1 As Object = New PublicFacilityHomeStaticSaveItem
        Public Property Foroshande2 As Object = New PublicFacilityHomeStaticSaveItem
        Public Property Id As Object
        ''' <summary>
        ''' IdRahgiri and ShomareSabt are String here but Object in PublicSabteMelkSaveItem, so code
        ''' shared between the two must handle both types.
        ''' </summary>
        Public Property IdRahgiri As String = ""
        Public Property IdSanad As Object
        Public Property Karshenas As Object = New PublicKarshenasSaveItem
        Public Property NerkhForoshande As Object = New PublicNerkhSaveItem
        Public Property NerkhKarshenas As Object = New PublicNerkhKarshenasSaveItem
        Public Property NerkhKharidar As Object = New PublicNerkhSaveItem
        ''' <summary>
        ''' The per-seller fields come in 1/2 pairs that line up with Foroshande1/Foroshande2 and
        ''' TelForoshande1/TelForoshande2. PriceSub has no such pair.
        ''' </summary>
        Public Property PriceKhales1 As Object
        Public Property PriceKhales2 As Object
        Public Property PriceNerkhForoshande As Object
        Public Property PriceNerkhKarshenas As Object
        Public Property PriceNerkhKharidar As Object
        Public Property PriceNerkhSabetForoshande As Object
        Public Property PriceNerkhSabetKarshenas As Object
        Public Property PriceNerkhSabetKharidar As Object
        Public Property PriceSabtForoshande1 As Object
        Public Property PriceSabtForoshande2 As Object
        Public Property PriceSub As Object
        Public Property PriceVamSabtForoshande1 As Object
        Public Property PriceVamSabtForoshande2 As Object
        Public Property ShomareSabt As String = ""
        Public Property TelForoshande1 As Object = ""
        Public Property TelForoshande2 As Object = ""
        Public Property UserEditor As Object
    End Class

    ''' <summary>
    ''' One seller plus a Kharidar. One New allocates twenty further objects: 13 for Foroshande, 1
    ''' each for Karshenas, Kharidar and NerkhKarshenas, and 2 each for the two PublicNerkhSaveItem
    ''' objects.
    ''' </summary>
    Public Class PublicSabteMelkSaveItem
        Public Property DateSabt As Object
        Public Property Description As Object = ""
        Public Property Foroshande As Object = New PublicFacilityHomeStaticSaveItem
        Public Property Id As Object
        Public Property IdRahgiri As Object = ""
        Public Property IdSanad As Object
        Public Property Karshenas As Object = New PublicKarshenasSaveItem
        Public Property Kharidar As Object = New PublicPersonsSaveItem
        ''' <summary>
        ''' Each Nerkh* object has a matching PriceNerkh* and PriceNerkhSabet* field. These are
        ''' plain properties, and nothing in the class keeps the prices in step with the nested
        ''' objects.
        ''' </summary>
        Public Property NerkhForoshande As Object = New PublicNerkhSaveItem
        Public Property NerkhKarshenas As Object = New PublicNerkhKarshenasSaveItem
        Public Property NerkhKharidar As Object = New PublicNerkhSaveItem
        Public Property PriceNerkhForoshande As Object
        Public Property PriceNerkhKarshenas As Object
        Public Property PriceNerkhKharidar As Object
        Public Property PriceNerkhSabetForoshande As Object
        Public Property PriceNerkhSabetKarshenas As Object
        Public Property PriceNerkhSabetKharidar As Object
        Public Property PriceSabt As Object
        Public Property PriceVamSabt As Object
        Public Property ShomareSabt As Object = ""
        Public Property TelForoshande As Object = ""
        Public Property TelKharidar As Object = ""
        Public Property UserEditor As Object
    End Class

    ''' <summary>
    ''' Id and IdSanad are Decimal and start at 0, unlike most sibling Sabte classes. Foroshande is
    ''' a PublicPhoneSaveItem, so one New allocates fifteen further objects.
    ''' </summary>
    Public Class PublicSabtePhoneSaveItem
        Public Property DateSabt As Object
        Public Property Description As String = ""
        Public Property Foroshande As Object = New PublicPhoneSaveItem
        Public Property Id As Decimal
        Public Property IdSanad As Decimal
        Public Property Karshenas As Object = New PublicKarshenasSaveItem
        Public Property Kharidar As Object = New PublicPersonsSaveItem
        Public Property NerkhForoshande As Object = New PublicNerkhSaveItem
        Public Property NerkhKarshenas As Object = New PublicNerkhKarshenasSaveItem
        Public Property NerkhKharidar As Object = New PublicNerkhSaveItem
        Public Property PriceNerkhForoshande As Object
        Public Property PriceNerkhKarshenas As Object
        Public Property PriceNerkhKharidar As Object
        Public Property PriceNerkhSabetForoshande As Object
        Public Property PriceNerkhSabetKarshenas As Object
        Public Property PriceNerkhSabetKharidar As Object
        Public Property PriceSabt As Object
        Public Property ShomareSabt As String = ""
        Public Property TelForoshande As Object = ""
        Public Property TelKharidar As Object = ""
        Public Property UserEditor As Object
    End Class

    ''' <summary>
    ''' IdSanad is Decimal starting at 0 while Id stays Object starting as Nothing. Foroshande
    ''' builds the same twelve nested objects as the Facility classes.
    ''' </summary>
    Public Class PublicSabtePishForooshSaveItem
        Public Property DateSabt As Object
        Public Property Description As Object = ""
        Public Property Foroshande As Object = New PublicPishForooshStaticSaveItem
        Public Property Id As Object
        Public Property IdSanad As Decimal
        Public Property Karshenas As Object = New PublicKarshenasSaveItem
        Public Property Kharidar As Object = New PublicPersonsSaveItem
        Public Property NerkhForoshande As Object = New PublicNerkhSaveItem
        Public Property NerkhKarshenas As Object = New PublicNerkhKarshenasSaveItem
        Public Property NerkhKharidar As Object = New PublicNerkhSaveItem
        Public Property PriceNerkhForoshande As Object
        Public Property PriceNerkhKarshenas As Object
        Public Property PriceNerkhKharidar As Object
        Public Property PriceNerkhSabetForoshande As Object
        Public Property PriceNerkhSabetKarshenas As Object
        Public Property PriceNerkhSabetKharidar As Object
        Public Property PriceSabt As Object
        Public Property PriceVamSabt As Object
        Public Property ShomareSabt As Object = ""
        Public Property TelForoshande As Object = ""
        Public Property TelKharidar As Object = ""
        Public Property UserEditor As Object
    End Class

    ''' <summary>
    ''' Adds a second pair of rate objects, NerkhForoshandeEjare and NerkhKharidarEjare, each with
    ''' its own PriceNerkh*Ejare field. PriceSabt is split into PriceSabtRahn and PriceSabtEjare.
    ''' </summary>
    Public Class PublicSabteRahnEjareSaveItem
        Public Property DateSabt As Object
        Public Property Description As Object = ""
        Public Property Foroshande As Object = New PublicRahnEjareFacilityHomeStaticSaveItem
        Public Property Id As Object
        Public Property IdSanad As Object
        Public Property Karshenas As Object = New PublicKarshenasSaveItem
        Public Property Kharidar As Object = New PublicPersonsSaveItem
        Public Property NerkhForoshande As Object = New PublicNerkhSaveItem
        Public Property NerkhForoshandeEjare As Object = New PublicNerkhEjareSaveItem
        Public Property NerkhKarshenas As Object = New PublicNerkhKarshenasSaveItem
        Public Property NerkhKharidar As Object = New PublicNerkhSaveItem
        Public Property NerkhKharidarEjare As Object = New PublicNerkhEjareSaveItem
        Public Property PriceNerkhForoshande As Object
        Public Property PriceNerkhForoshandeEjare As Object
        Public Property PriceNerkhKarshenas As Object
        Public Property PriceNerkhKharidar As Object
        Public Property PriceNerkhKharidarEjare As Object
        Public Property PriceNerkhSabetForoshande As Object
        Public Property PriceNerkhSabetKarshenas As Object
        Public Property PriceNerkhSabetKharidar As Object
        Public Property PriceSabtEjare As Object
        Public Property PriceSabtRahn As Object
        Public Property ShomareSabt As Object = ""
        Public Property TelForoshande As Object = ""
        Public Property TelKharidar As Object = ""
        Public Property UserEditor As Object
    End Class

    ''' <summary>
    ''' Foroshande is a PublicSarGhofliSaveItem, which brings its own Persons, SarGhofliStatus and
    ''' Street chain.
    ''' </summary>
    Public Class PublicSabteSarGhofliSaveItem
        Public Property DateSabt As Object
        Public Property Description As Object = ""
        Public Property Foroshande As Object = New PublicSarGhofliSaveItem
        Public Property Id As Object
        Public Property IdSanad As Object
        Public Property Karshenas As Object = New PublicKarshenasSaveItem
        Public Property Kharidar As Object = New PublicPersonsSaveItem
        Public Property NerkhForoshande As Object = New PublicNerkhSaveItem
        Public Property NerkhKarshenas As Object = New PublicNerkhKarshenasSaveItem
        Public Property NerkhKharidar As Object = New PublicNerkhSaveItem
        Public Property PriceNerkhForoshande As Object
        Public Property PriceNerkhKarshenas As Object
        Public Property PriceNerkhKharidar As Object
        Public Property PriceNerkhSabetForoshande As Object
        Public Property PriceNerkhSabetKarshenas As Object
        Public Property PriceNerkhSabetKharidar As Object
        Public Property PriceSabt As Object
        Public Property ShomareSabt As Object = ""
        Public Property TelForoshande As Object = ""
        Public Property TelKharidar As Object = ""
        Public Property UserEditor As Object
    End Class

    ''' <summary>
    ''' Foroshande is a PublicVamSaveItem. Its Shobe carries its own Bank, so one New here allocates
    ''' twelve further objects.
    ''' </summary>
    Public Class PublicSabteVamSaveItem
        Public Property DateSabt As Object
        Public Property Description As Object = ""
        Public Property Foroshande As Object = New PublicVamSaveItem
        Public Property Id As Object
        Public Property IdSanad As Object
        Public Property Karshenas As Object = New PublicKarshenasSaveItem
        Public Property Kharidar As Object = New PublicPersonsSaveItem
        Public Property NerkhForoshande As Object = New PublicNerkhSaveItem
        Public Property NerkhKarshenas As Object = New PublicNerkhKarshenasSaveItem
        Public Property NerkhKharidar As Object = New PublicNerkhSaveItem
        Public Property PriceNerkhForoshande As Object
        Public Property PriceNerkhKarshenas As Object
        Public Property PriceNerkhKharidar As Object
        Public Property PriceNerkhSabetForoshande As Object
        Public Property PriceNerkhSabetKarshenas As Object
        Public Property PriceNerkhSabetKharidar As Object
        Public Property PriceSabt As Object
        Public Property ShomareSabt As Object = ""
        Public Property TelForoshande As Object = ""
        Public Property TelKharidar As Object = ""
        Public Property UserEditor As Object
    End Class

    ''' <summary>
    ''' ToString returns Id directly rather than through NzStr. Id is a String with no initializer,
    ''' so an item with no Id set returns Nothing. StartDay and EndDay are unchecked strings.
    ''' </summary>
    Public Class PublicSalSaveItem
        Public Property EndDay As String
        Public Property Id As String
        Public Property IsActive As Boolean
        Public Property StartDay As String

        Public Overrides Function ToString() As String
            Return Id
        End Function
    End Class

    ''' <summary>
    ''' Bed, Bes and Mandeh are independent properties, and nothing here derives one from the
    ''' others. PersonForoshandeMoein and PersonKharidarMoein start as separate
    ''' PublicPersonsSaveItem instances.
    ''' </summary>
    Public Class PublicSanad_DaryaftPardakhtEjareSaveItem
        Public Property Bed As Object
        Public Property Bes As Object
        Public Property IdRelationIdSanad As Object
        Public Property Mandeh As Object
        Public Property MoameleId As Object
        Public Property MoameleType As String
        Public Property PersonForoshandeMoein As Object = New PublicPersonsSaveItem
        Public Property PersonKharidarMoein As Object = New PublicPersonsSaveItem
        Public Property UserEditor As Object
    End Class

    ''' <summary>
    ''' The same fields as PublicSanad_PardakhtKarshenasSaveItem, with the seven IdSabte* slots and
    ''' no nested objects to allocate.
    ''' </summary>
    Public Class PublicSanad_MoameleSaveItem
        Public Property Bed As Object
        Public Property Bes As Object
        Public Property IdSabteChangeMelk As Object
        Public Property IdSabteMelk As Object
        Public Property IdSabtePhone As Object
        Public Property IdSabtePishForoosh As Object
        Public Property IdSabteRahnEjare As Object
        Public Property IdSabteSarGhofli As Object
        Public Property IdSabteVam As Object
        Public Property Mandeh As Object
        Public Property MoameleId As Object
        Public Property MoameleType As String
        Public Property UserEditor As Object
    End Class

    Public Class PublicSanad_PardakhtKarshenasSaveItem
        Public Property Bed As Object
        Public Property Bes As Object
        Public Property IdSabteChangeMelk As Object
        Public Property IdSabteMelk As Object
        Public Property IdSabtePhone As Object
        Public Property IdSabtePishForoosh As Object
        Public Property IdSabteRahnEjare As Object
        Public Property IdSabteSarGhofli As Object
        Public Property IdSabteVam As Object
        Public Property Mandeh As Object
        Public Property MoameleId As Object
        Public Property MoameleType As String
        Public Property UserEditor As Object
    End Class

    ''' <summary>
    ''' A new instance builds Persons, SarGhofliStatus and Street, and Street's chain adds four more
    ''' objects, for seven in all.
    ''' </summary>
    Public Class PublicSarGhofliSaveItem
        Public Property Address As Object = ""
        Public Property AddressMelk As Object = ""
        Public Property Area As Object
        Public Property DateOperation As Object
        Public Property Description As Object = ""
        Public Property Id As Object
        Public Property NameMantaghe As Object = ""
        Public Property Persons As Object = New PublicPersonsSaveItem
        Public Property PriceMax As Object
        Public Property PriceMin As Object
        Public Property PriceVam As Object
        Public Property SarGhofliStatus As Object = New PublicTwoSaveItem
        Public Property Street As Object = New PublicStreetSaveItem
        Public Property Tel As Object = ""
        Public Property TelNumber As Object = ""
        Public Property UserEditor As Object
    End Class

    ''' <summary>
    ''' Shares the three RDown* Strings with PublicCustomizeSaveItem. CName starts as Nothing, and
    ''' IsDate and IsPCount start False.
    ''' </summary>
    Public Class PublicSaveCoPro
        Public Property CName As String
        Public Property IsDate As Boolean
        Public Property IsPCount As Boolean
        Public Property RDownCenter As String
        Public Property RDownLeft As String
        Public Property RDownRight As String
    End Class

    ''' <summary>
    ''' Its Ostan initializer builds a PublicOstanSaveItem, the only allocation a new instance
    ''' makes.
    ''' </summary>
    Public Class PublicShahrSaveItem
        Public Property Id As Object
        Public Property Name As Object = ""
        Public Property Ostan As Object = New PublicOstanSaveItem

        Public Overrides Function ToString() As String
            Return NzStr(Name)
        End Function
    End Class

    ''' <summary>
    ''' Bank starts as its own PublicBankSaveItem, so two branches never share a Bank object unless
    ''' the caller assigns one.
    ''' </summary>
    Public Class PublicShobeSaveItem
        Public Property Bank As Object = New PublicBankSaveItem
        Public Property Id As Object
        Public Property Name As Object = ""

        Public Overrides Function ToString() As String
            Return NzStr(Name)
        End Function
    End Class

    ''' <summary>
    ''' Name is a String with no initializer, so unlike most Name properties here it starts as
    ''' Nothing, and ToString passes that Nothing to NzStr. Id is Decimal and starts at 0.
    ''' </summary>
    Public Class PublicSoftwareSaveItem
        Public Property Id As Decimal
        Public Property Name As String

        Public Overrides Function ToString() As String
            Return NzStr(Name)
        End Function
    End Class

    ''' <summary>
    ''' Bolvar starts a four-level chain (Bolvar, Mantaghe, Shahr, Ostan), so one new street
    ''' allocates four further objects.
    ''' </summary>
    Public Class PublicStreetSaveItem
        Public Property Bolvar As Object = New PublicBolvarSaveItem
        Public Property Id As Object
        Public Property Name As Object = ""

        Public Overrides Function ToString() As String
            Return NzStr(Name)
        End Function
    End Class

    ''' <summary>
    ''' The generic Id/Name pair that every *Status property in this file starts with.
    ''' </summary>
    Public Class PublicTwoSaveItem
        Public Property Id As Object
        Public Property Name As Object = ""

        Public Overrides Function ToString() As String
            Return NzStr(Name)
        End Function
    End Class

    ''' <summary>
    ''' There is no Street here. A new instance allocates Persons, SaleStatus, Shobe and the Bank
    ''' under Shobe: four further objects. TypeVam is an untyped value separate from the NameTypeVam
    ''' text.
    ''' </summary>
    Public Class PublicVamSaveItem
        Public Property Address As Object = ""
        Public Property AddressMelk As Object = ""
        Public Property DateOperation As Object
        Public Property Description As Object = ""
        Public Property Id As Object
        Public Property KolMahGhest As Object
        Public Property NameTypeVam As Object = ""
        Public Property Persons As Object = New PublicPersonsSaveItem
        Public Property PriceGhest As Object
        Public Property PriceMax As Object
        Public Property PriceMin As Object
        Public Property PriceVam As Object
        Public Property SaleStatus As Object = New PublicTwoSaveItem
        Public Property Shobe As Object = New PublicShobeSaveItem
        Public Property Tel As Object = ""
        Public Property TelNumber As Object = ""
        Public Property TypeVam As Object
        Public Property UserEditor As Object
    End Class

End Namespace
