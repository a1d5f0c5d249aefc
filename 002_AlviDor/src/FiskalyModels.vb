''' <summary>
''' Plain data classes, with no logic, that carry the data for issuing a fiscal receipt and the
''' results that come back. The request side describes a taxpayer and a receipt, and ReceiptRequest
''' holds lists of ReceiptItem lines and PaymentInfo payments. The result side has a generic call
''' outcome (FiskalyResult) and a receipt-specific outcome (ReceiptResponse). Every property starts
''' with a default: strings start empty, numbers start at zero, and some codes start with a preset
''' value.
''' </summary>
Public Class FiskalyResult
    Public Property Success As Boolean = False
    Public Property StatusCode As Integer = 0
    Public Property ResponseBody As String = ""
    Public Property ErrorMessage As String = ""
    ''' <summary>
    ''' Data is typed as Object, so a reader must cast it to whatever type the producer stored, and
    ''' it stays Nothing until something assigns it.
    ''' </summary>
    Public Property Data As Object = Nothing

End Class


Public Class TaxpayerRequest
    Public Property EntityType As String = "COMPANY"
    Public Property Name As String = ""
    Public Property FirstName As String = ""
    Public Property LastName As String = ""
    Public Property Street As String = ""
    Public Property StreetNumber As String = ""
    Public Property PostalCode As String = ""
    Public Property City As String = ""
    Public Property CountryCode As String = "IT"
    Public Property CodiceFiscale As String = ""
    Public Property PartitaIva As String = ""
    Public Property FisconlinePin As String = ""
    Public Property FisconlinePassword As String = ""
End Class

Public Class ReceiptRequest
    Public Property DocumentNumber As String = ""
    ''' <summary>
    ''' Defaults to Date.MinValue rather than the current time, so a receipt whose issue time was
    ''' never assigned can be told apart from one that was.
    ''' </summary>
    Public Property IssuedAt As DateTime = Date.MinValue
    Public Property TotalAmount As Decimal = 0D
    Public Property TotalAmountExcludingVat As Decimal = 0D
    Public Property TotalVatAmount As Decimal = 0D
    Public Property ActivityCode As String = ""
    Public Property LotteryCode As String = ""

    ''' <summary>
    ''' Items and Payments are created empty with each instance, so lines and payments can be added
    ''' straight away.
    ''' </summary>
    Public Property Items As New List(Of ReceiptItem)()
    Public Property Payments As New List(Of PaymentInfo)()
End Class

Public Class ReceiptResponse
    Public Property Success As Boolean = False
    Public Property ErrorMessage As String = ""
    Public Property RecordId As String = ""
    Public Property NumeroAdE As String = ""
    Public Property UrlStampa As String = ""
    Public Property State As String = ""
    Public Property Mode As String = ""
    Public Property SignedAt As String = ""
    Public Property Signature As String = ""
    Public Property SystemId As String = ""
End Class

Public Class ReceiptItem
    Public Property Description As String = ""
    Public Property ItemType As String = "GOOD"
    ''' <summary>
    ''' A new item counts as one unit, and its amounts start at zero because nothing in these
    ''' classes computes them from Quantity, UnitPriceInclVat or VatRate.
    ''' </summary>
    Public Property Quantity As Decimal = 1D
    Public Property UnitPriceInclVat As Decimal = 0D
    Public Property TotalAmountInclVat As Decimal = 0D
    Public Property TotalAmountExclVat As Decimal = 0D
    Public Property VatAmount As Decimal = 0D
    Public Property VatRate As Decimal = 10D
    Public Property VatCode As String = "STANDARD"
    Public Property DiscountInclVat As Decimal = 0D
End Class

Public Class PaymentInfo
    Public Property PaymentType As String = "CASH"
    Public Property Amount As Decimal = 0D
    Public Property CardNumber As String = ""
    ''' <summary>
    ''' PaymentType defaults to "CASH" and CardKind to "DEBIT", so a cash payment still carries a
    ''' card kind unless it is cleared.
    ''' </summary>
    Public Property CardKind As String = "DEBIT"
End Class
