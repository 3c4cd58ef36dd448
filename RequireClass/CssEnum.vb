' The enumerations the forms share: kinds of column data (for searching and formatting), deal kinds,
' the ways of leaving the program.
Namespace CssEnum

    ''' <summary>What the user chose in the exit dialog.</summary>
    Public Enum ExitModel
        None
        BackupAndChangeUser
        Cancel
        ExitAndClose
        ExitAndContinue
        ExitChangeUser
        Exit_Click
        LineParallel
        OnlyExit
    End Enum

    ''' <summary>Index (in OperationSoftWare) of the operation that a property-exchange voucher records.</summary>
    Public Enum Operation
        Add_New = 1
    End Enum

    Public Class ShareCssEnum

        ''' <summary>
        ''' Kind of data a list column or search field holds; several names stand for one kind. The
        ''' values are those FrmSearchCreator switches on: 0 none, 1 date (kept as a Miladi DateTime,
        ''' shown and typed as Shamsi, searched through ClassDateTime.miladi), 2 yes/no, 3 whole number
        ''' (ids, counts, amounts in rials), 4 text, 5 date kept as Shamsi text (searched as typed; no
        ''' column of the program is one), 6 number with two decimals, 10 small number with two
        ''' decimals; the report grid's own kinds (Time, Satus, ByteArray) lie outside them.
        ''' </summary>
        Public Enum DataType
            [Nothing] = 0
            NULL = 0

            [Date] = 1
            [CDate] = 1
            DateS = 1
            DateShamsi = 1
            [DateTime] = 1
            DateType = 1
            DBDateTime = 1
            MiladiDate = 1
            PersianDate = 1
            ShamsiDate = 1
            ShamsiType = 1
            sh_Date = 1
            tarikh = 1
            TarikhShamsi = 1
            tDate = 1

            [Boolean] = 2

            [Integer] = 3
            [Int] = 3
            [Long] = 3
            BigInt = 3
            DBBigInt = 3
            [Decimal] = 3
            [CDecimal] = 3
            DTDecimal = 3
            decimalType = 3
            decimalNumber = 3
            sh_Decimal = 3
            DigitType = 3
            AdadType = 3
            Tedad = 3
            tpInteger = 3
            [Number] = 3
            NumberC = 3
            NumberGreaterThanZero = 3
            [Numeric] = 3
            NumericType = 3
            tNumeric = 3
            DataTypeNumeric = 3
            Money = 3
            [Currency] = 3

            [String] = 4
            [Str] = 4
            StrType = 4
            StringType = 4
            [CStr] = 4
            [Text] = 4
            TextBox = 4
            tpString = 4
            DataTypeString = 4
            DTString = 4
            VarChar = 4
            DBVarChar = 4
            NVarChar = 4
            NvarcharType = 4
            sh_Nvarchar = 4
            tChar = 4
            BinaryString = 4
            Bint = 4

            twoDecimalNumber = 6
            RealNumber = 6

            Time = 7
            Satus = 8
            ByteArray = 9

            fourDecimalNumber = 10
        End Enum

        ''' <summary>Index (in OperationSoftWare) of the operation that a pre-sale voucher records.</summary>
        Public Enum OperationEnum
            OperationInputEdit = 5
        End Enum

        ''' <summary>The kinds of deal the agency records.</summary>
        Public Enum AmlakOperation
            Non
            Estelam
            Forush
            SabtForooshPhone
            SabteChangeMelkForoshi
            SabteForooshSarGhofli
        End Enum

    End Class

End Namespace

Namespace DormeliaEnum

    Public Class ShareDormeliaEnum
        ''' <summary>
        ''' The same kinds of column data under the names the reports use: each stands for the
        ''' ShareCssEnum kind of the same value (PublicDataTypeForColumn.DataType holds them as such).
        ''' </summary>
        Public Enum DataType
            CurrencyDataType2 = CssEnum.ShareCssEnum.DataType.Money
            Moneyql = CssEnum.ShareCssEnum.DataType.Money
            [Number] = CssEnum.ShareCssEnum.DataType.Money
            [String] = CssEnum.ShareCssEnum.DataType.[String]
            TextDataType = CssEnum.ShareCssEnum.DataType.[String]
            ctNumberic = CssEnum.ShareCssEnum.DataType.Money
            ctString = CssEnum.ShareCssEnum.DataType.[String]
            dtInteger = CssEnum.ShareCssEnum.DataType.[Integer]
            dtString = CssEnum.ShareCssEnum.DataType.[String]
            [Str] = CssEnum.ShareCssEnum.DataType.[String]
            CurrencyDataType = CssEnum.ShareCssEnum.DataType.Money
        End Enum
    End Class

End Namespace
