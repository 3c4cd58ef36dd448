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

        ''' <summary>Kind of data a list column or search field holds; several names stand for one kind.</summary>
        Public Enum DataType
            [String]
            AdadType
            BigInt
            BinaryString
            Bint
            [CDate]
            [CDecimal]
            [CStr]
            [Currency] = Money
            DBBigInt = 9
            DBDateTime
            DBVarChar
            DTDecimal
            DTString
            DataTypeNumeric = Money
            DataTypeString = [String]
            [Date] = 16
            DateS
            DateShamsi
            [DateTime]
            DateType
            [Decimal]
            DigitType
            [Int] = [Integer]
            [Integer] = 24
            [Long]
            MiladiDate
            Money
            NVarChar
            [Number]
            NumberC
            NumberGreaterThanZero
            [Numeric] = Money
            NumericType = 33
            NvarcharType
            PersianDate
            ShamsiDate
            ShamsiType
            [Str]
            StrType
            StringType
            TarikhShamsi
            Tedad = [Integer]
            [Text] = [String]
            TextBox = [String]
            VarChar = 45
            decimalType
            sh_Date
            sh_Decimal
            sh_Nvarchar
            tChar
            tDate
            tNumeric
            tarikh
            tpInteger = [Integer]
            tpString = [String]
            [Boolean] = 56
            twoDecimalNumber
            fourDecimalNumber
            decimalNumber
            [Nothing]
            NULL
            Satus
            Time
            RealNumber
            ByteArray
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
