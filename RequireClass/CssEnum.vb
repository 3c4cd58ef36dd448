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
        Add_New = 0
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
            [Currency]
            DBBigInt
            DBDateTime
            DBVarChar
            DTDecimal
            DTString
            DataTypeNumeric
            DataTypeString
            [Date]
            DateS
            DateShamsi
            [DateTime]
            DateType
            [Decimal]
            DigitType
            [Int]
            [Integer]
            [Long]
            MiladiDate
            Money
            NVarChar
            [Number]
            NumberC
            NumberGreaterThanZero
            [Numeric]
            NumericType
            NvarcharType
            PersianDate
            ShamsiDate
            ShamsiType
            [Str]
            StrType
            StringType
            TarikhShamsi
            Tedad
            [Text]
            TextBox
            VarChar
            decimalType
            sh_Date
            sh_Decimal
            sh_Nvarchar
            tChar
            tDate
            tNumeric
            tarikh
            tpInteger
            tpString
            [Boolean]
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
        Public Enum DataType
            CurrencyDataType2
            Moneyql
            [Number]
            [String]
            TextDataType
            ctNumberic
            ctString
            dtInteger
            dtString
            [Str]
            CurrencyDataType
        End Enum
    End Class

End Namespace
