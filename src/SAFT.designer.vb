Option Strict Off
Option Explicit On

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01")>  _
Public Class MasterFilesTaxTable
    
    Private taxTypeField() As MasterFilesTaxTableTaxType
    
    <System.Xml.Serialization.XmlElementAttribute("TaxType")>  _
    Public Property TaxType() As MasterFilesTaxTableTaxType()
        Get
            Return Me.taxTypeField
        End Get
        Set
            Me.taxTypeField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01")>  _
Public Class MasterFilesTaxTableTaxType
    
    Private descriptionField As String
    
    Private taxCodeDetailsField() As MasterFilesTaxTableTaxTypeTaxCodeDetails
    
    Public Property Description() As String
        Get
            Return Me.descriptionField
        End Get
        Set
            Me.descriptionField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("TaxCodeDetails")>  _
    Public Property TaxCodeDetails() As MasterFilesTaxTableTaxTypeTaxCodeDetails()
        Get
            Return Me.taxCodeDetailsField
        End Get
        Set
            Me.taxCodeDetailsField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01")>  _
Public Class MasterFilesTaxTableTaxTypeTaxCodeDetails
    
    Private taxCodeField As String
    
    Private descriptionField As String
    
    Private taxPercentageField As Decimal
    
    Private taxPercentageFieldSpecified As Boolean
    
    Public Property TaxCode() As String
        Get
            Return Me.taxCodeField
        End Get
        Set
            Me.taxCodeField = value
        End Set
    End Property
    
    Public Property Description() As String
        Get
            Return Me.descriptionField
        End Get
        Set
            Me.descriptionField = value
        End Set
    End Property
    
    Public Property TaxPercentage() As Decimal
        Get
            Return Me.taxPercentageField
        End Get
        Set
            Me.taxPercentageField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property TaxPercentageSpecified() As Boolean
        Get
            Return Me.taxPercentageFieldSpecified
        End Get
        Set
            Me.taxPercentageFieldSpecified = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01")>  _
Public Class AuditFileGeneralLedgerEntriesJournal
    
    Private journalIDField As String
    
    Private descriptionField As String
    
    Private transactionField() As AuditFileGeneralLedgerEntriesJournalTransaction
    
    Public Property JournalID() As String
        Get
            Return Me.journalIDField
        End Get
        Set
            Me.journalIDField = value
        End Set
    End Property
    
    Public Property Description() As String
        Get
            Return Me.descriptionField
        End Get
        Set
            Me.descriptionField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Transaction")>  _
    Public Property Transaction() As AuditFileGeneralLedgerEntriesJournalTransaction()
        Get
            Return Me.transactionField
        End Get
        Set
            Me.transactionField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01")>  _
Public Class AuditFileGeneralLedgerEntriesJournalTransaction
    
    Private transactionIDField As String
    
    Private periodField As String
    
    Private transactionDateField As Date
    
    Private sourceIDField As String
    
    Private descriptionField As String
    
    Private gLPostingDateField As Date
    
    Private gLPostingDateFieldSpecified As Boolean
    
    Private customerIDField As String
    
    Private supplierIDField As String
    
    Private lineField() As AuditFileGeneralLedgerEntriesJournalTransactionLine
    
    Public Property TransactionID() As String
        Get
            Return Me.transactionIDField
        End Get
        Set
            Me.transactionIDField = value
        End Set
    End Property
    
    Public Property Period() As String
        Get
            Return Me.periodField
        End Get
        Set
            Me.periodField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
    Public Property TransactionDate() As Date
        Get
            Return Me.transactionDateField
        End Get
        Set
            Me.transactionDateField = value
        End Set
    End Property
    
    Public Property SourceID() As String
        Get
            Return Me.sourceIDField
        End Get
        Set
            Me.sourceIDField = value
        End Set
    End Property
    
    Public Property Description() As String
        Get
            Return Me.descriptionField
        End Get
        Set
            Me.descriptionField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
    Public Property GLPostingDate() As Date
        Get
            Return Me.gLPostingDateField
        End Get
        Set
            Me.gLPostingDateField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property GLPostingDateSpecified() As Boolean
        Get
            Return Me.gLPostingDateFieldSpecified
        End Get
        Set
            Me.gLPostingDateFieldSpecified = value
        End Set
    End Property
    
    Public Property CustomerID() As String
        Get
            Return Me.customerIDField
        End Get
        Set
            Me.customerIDField = value
        End Set
    End Property
    
    Public Property SupplierID() As String
        Get
            Return Me.supplierIDField
        End Get
        Set
            Me.supplierIDField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Line")>  _
    Public Property Line() As AuditFileGeneralLedgerEntriesJournalTransactionLine()
        Get
            Return Me.lineField
        End Get
        Set
            Me.lineField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01")>  _
Public Class AuditFileSalesInvoices
    
    Private numberOfEntriesField As String
    
    Private totalDebitField As Decimal
    
    Private totalCreditField As Decimal
    
    Private invoiceField() As AuditFileSalesInvoicesInvoice
    
    <System.Xml.Serialization.XmlElementAttribute(DataType:="integer")>  _
    Public Property NumberOfEntries() As String
        Get
            Return Me.numberOfEntriesField
        End Get
        Set
            Me.numberOfEntriesField = value
        End Set
    End Property
    
    Public Property TotalDebit() As Decimal
        Get
            Return Me.totalDebitField
        End Get
        Set
            Me.totalDebitField = value
        End Set
    End Property
    
    Public Property TotalCredit() As Decimal
        Get
            Return Me.totalCreditField
        End Get
        Set
            Me.totalCreditField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Invoice")>  _
    Public Property Invoice() As AuditFileSalesInvoicesInvoice()
        Get
            Return Me.invoiceField
        End Get
        Set
            Me.invoiceField = value
        End Set
    End Property
    
    Public Sub New()
        ReDim Invoice(0)
        Invoice = Nothing
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01")>  _
Public Class AuditFileSalesInvoicesInvoice
    
    Private invoiceNoField As String
    
    Private periodField As String
    
    Private invoiceDateField As Date
    
    Private invoiceTypeField As String
    
    Private systemEntryDateField As Date
    
    Private transactionIDField As String
    
    Private customerIDField As String
    
    Private shipToField() As ShippingPointStructure
    
    Private shipFromField() As ShippingPointStructure
    
    Private lineField() As AuditFileSalesInvoicesInvoiceLine
    
    Private documentTotalsField As New AuditFileSalesInvoicesInvoiceDocumentTotals
    
    Public Property InvoiceNo() As String
        Get
            Return Me.invoiceNoField
        End Get
        Set
            Me.invoiceNoField = value
        End Set
    End Property
    
    Public Property Period() As String
        Get
            Return Me.periodField
        End Get
        Set
            Me.periodField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
    Public Property InvoiceDate() As Date
        Get
            Return Me.invoiceDateField
        End Get
        Set
            Me.invoiceDateField = value
        End Set
    End Property
    
    Public Property InvoiceType() As String
        Get
            Return Me.invoiceTypeField
        End Get
        Set
            Me.invoiceTypeField = value
        End Set
    End Property
    
    Public Property SystemEntryDate() As Date
        Get
            Return Me.systemEntryDateField
        End Get
        Set
            Me.systemEntryDateField = value
        End Set
    End Property
    
    Public Property TransactionID() As String
        Get
            Return Me.transactionIDField
        End Get
        Set
            Me.transactionIDField = value
        End Set
    End Property
    
    Public Property CustomerID() As String
        Get
            Return Me.customerIDField
        End Get
        Set
            Me.customerIDField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("ShipTo")>  _
    Public Property ShipTo() As ShippingPointStructure()
        Get
            Return Me.shipToField
        End Get
        Set
            Me.shipToField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("ShipFrom")>  _
    Public Property ShipFrom() As ShippingPointStructure()
        Get
            Return Me.shipFromField
        End Get
        Set
            Me.shipFromField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Line")>  _
    Public Property Line() As AuditFileSalesInvoicesInvoiceLine()
        Get
            Return Me.lineField
        End Get
        Set
            Me.lineField = value
        End Set
    End Property
    
    Public Property DocumentTotals() As AuditFileSalesInvoicesInvoiceDocumentTotals
        Get
            Return Me.documentTotalsField
        End Get
        Set
            Me.documentTotalsField = value
        End Set
    End Property
    
    Public Sub New()
        ReDim Line(0)
        Line = Nothing
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01"),  _
 System.Xml.Serialization.XmlRootAttribute("ShipFrom", [Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01", IsNullable:=false)>  _
Public Class ShippingPointStructure
    
    Private deliveryIDField As String
    
    Private deliveryDateField As Date
    
    Private deliveryDateFieldSpecified As Boolean
    
    Private addressField As AddressStructure
    
    Public Property DeliveryID() As String
        Get
            Return Me.deliveryIDField
        End Get
        Set
            Me.deliveryIDField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
    Public Property DeliveryDate() As Date
        Get
            Return Me.deliveryDateField
        End Get
        Set
            Me.deliveryDateField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property DeliveryDateSpecified() As Boolean
        Get
            Return Me.deliveryDateFieldSpecified
        End Get
        Set
            Me.deliveryDateFieldSpecified = value
        End Set
    End Property
    
    Public Property Address() As AddressStructure
        Get
            Return Me.addressField
        End Get
        Set
            Me.addressField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01")>  _
Public Class AuditFileSalesInvoicesInvoiceLine
    
    Private lineNumberField As String
    
    Private orderReferencesField() As OrderReferences
    
    Private productCodeField As String
    
    Private productDescriptionField As String
    
    Private quantityField As String
    
    Private unitOfMeasureField As String
    
    Private unitPriceField As Decimal
    
    Private taxPointDateField As Date
    
    Private referencesField As References
    
    Private descriptionField As String
    
    Private debitAmountField As Decimal
    
    Private creditAmountField As Decimal
    
    Private taxField() As Tax
    
    Private settlementAmountField As Decimal
    
    <System.Xml.Serialization.XmlElementAttribute(DataType:="integer")>  _
    Public Property LineNumber() As String
        Get
            Return Me.lineNumberField
        End Get
        Set
            Me.lineNumberField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("OrderReferences")>  _
    Public Property OrderReferences() As OrderReferences()
        Get
            Return Me.orderReferencesField
        End Get
        Set
            Me.orderReferencesField = value
        End Set
    End Property
    
    Public Property ProductCode() As String
        Get
            Return Me.productCodeField
        End Get
        Set
            Me.productCodeField = value
        End Set
    End Property
    
    Public Property ProductDescription() As String
        Get
            Return Me.productDescriptionField
        End Get
        Set
            Me.productDescriptionField = value
        End Set
    End Property
    
    Public Property Quantity() As String
        Get
            Return Me.quantityField
        End Get
        Set
            Me.quantityField = value
        End Set
    End Property
    
    Public Property UnitOfMeasure() As String
        Get
            Return Me.unitOfMeasureField
        End Get
        Set
            Me.unitOfMeasureField = value
        End Set
    End Property
    
    Public Property UnitPrice() As Decimal
        Get
            Return Me.unitPriceField
        End Get
        Set
            Me.unitPriceField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
    Public Property TaxPointDate() As Date
        Get
            Return Me.taxPointDateField
        End Get
        Set
            Me.taxPointDateField = value
        End Set
    End Property
    
    Public Property References() As References
        Get
            Return Me.referencesField
        End Get
        Set
            Me.referencesField = value
        End Set
    End Property
    
    Public Property Description() As String
        Get
            Return Me.descriptionField
        End Get
        Set
            Me.descriptionField = value
        End Set
    End Property
    
    Public Property DebitAmount() As Decimal
        Get
            Return Me.debitAmountField
        End Get
        Set
            Me.debitAmountField = value
        End Set
    End Property
    
    Public Property CreditAmount() As Decimal
        Get
            Return Me.creditAmountField
        End Get
        Set
            Me.creditAmountField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Tax")>  _
    Public Property Tax() As Tax()
        Get
            Return Me.taxField
        End Get
        Set
            Me.taxField = value
        End Set
    End Property
    
    Public Property SettlementAmount() As Decimal
        Get
            Return Me.settlementAmountField
        End Get
        Set
            Me.settlementAmountField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01", IsNullable:=false)>  _
Public Class OrderReferences
    
    Private originatingONField As String
    
    Private orderDateField As Date
    
    Private orderDateFieldSpecified As Boolean
    
    Public Property OriginatingON() As String
        Get
            Return Me.originatingONField
        End Get
        Set
            Me.originatingONField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
    Public Property OrderDate() As Date
        Get
            Return Me.orderDateField
        End Get
        Set
            Me.orderDateField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property OrderDateSpecified() As Boolean
        Get
            Return Me.orderDateFieldSpecified
        End Get
        Set
            Me.orderDateFieldSpecified = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01", IsNullable:=false)>  _
Public Class References
    
    Private creditNoteField As CreditNote
    
    Public Property CreditNote() As CreditNote
        Get
            Return Me.creditNoteField
        End Get
        Set
            Me.creditNoteField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01", IsNullable:=false)>  _
Public Class CreditNote
    
    Private referenceField As String
    
    Private reasonField As String
    
    Public Property Reference() As String
        Get
            Return Me.referenceField
        End Get
        Set
            Me.referenceField = value
        End Set
    End Property
    
    Public Property Reason() As String
        Get
            Return Me.reasonField
        End Get
        Set
            Me.reasonField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01", IsNullable:=false)>  _
Public Class Tax
    
    Private taxTypeField As String
    
    Private taxCodeField As String
    
    Private taxPercentageField As Decimal
    
    Public Property TaxType() As String
        Get
            Return Me.taxTypeField
        End Get
        Set
            Me.taxTypeField = value
        End Set
    End Property
    
    Public Property TaxCode() As String
        Get
            Return Me.taxCodeField
        End Get
        Set
            Me.taxCodeField = value
        End Set
    End Property
    
    Public Property TaxPercentage() As Decimal
        Get
            Return Me.taxPercentageField
        End Get
        Set
            Me.taxPercentageField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01")>  _
Public Class AuditFileSalesInvoicesInvoiceDocumentTotals
    
    Private taxPayableField As Decimal
    
    Private netTotalField As Decimal
    
    Private grossTotalField As Decimal
    
    Private currencyField As Currency
    
    Private settlementField As Settlement
    
    Public Property TaxPayable() As Decimal
        Get
            Return Me.taxPayableField
        End Get
        Set
            Me.taxPayableField = value
        End Set
    End Property
    
    Public Property NetTotal() As Decimal
        Get
            Return Me.netTotalField
        End Get
        Set
            Me.netTotalField = value
        End Set
    End Property
    
    Public Property GrossTotal() As Decimal
        Get
            Return Me.grossTotalField
        End Get
        Set
            Me.grossTotalField = value
        End Set
    End Property
    
    Public Property Currency() As Currency
        Get
            Return Me.currencyField
        End Get
        Set
            Me.currencyField = value
        End Set
    End Property
    
    Public Property Settlement() As Settlement
        Get
            Return Me.settlementField
        End Get
        Set
            Me.settlementField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01", IsNullable:=false)>  _
Public Class Currency
    
    Private currencyCodeField As String
    
    Private itemField As Decimal
    
    Private itemElementNameField As ItemChoiceType1
    
    Public Property CurrencyCode() As String
        Get
            Return Me.currencyCodeField
        End Get
        Set
            Me.currencyCodeField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("CurrencyCreditAmount", GetType(System.Decimal)),  _
     System.Xml.Serialization.XmlElementAttribute("CurrencyDebitAmount", GetType(System.Decimal)),  _
     System.Xml.Serialization.XmlChoiceIdentifierAttribute("ItemElementName")>  _
    Public Property Item() As Decimal
        Get
            Return Me.itemField
        End Get
        Set
            Me.itemField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property ItemElementName() As ItemChoiceType1
        Get
            Return Me.itemElementNameField
        End Get
        Set
            Me.itemElementNameField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01", IsNullable:=false)>  _
Public Class Settlement
    
    Private settlementDiscountField As String
    
    Private settlementAmountField As Decimal
    
    Private settlementAmountFieldSpecified As Boolean
    
    Private settlementDateField As Date
    
    Private settlementDateFieldSpecified As Boolean
    
    Private paymentMechanismField As String
    
    Public Property SettlementDiscount() As String
        Get
            Return Me.settlementDiscountField
        End Get
        Set
            Me.settlementDiscountField = value
        End Set
    End Property
    
    Public Property SettlementAmount() As Decimal
        Get
            Return Me.settlementAmountField
        End Get
        Set
            Me.settlementAmountField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property SettlementAmountSpecified() As Boolean
        Get
            Return Me.settlementAmountFieldSpecified
        End Get
        Set
            Me.settlementAmountFieldSpecified = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
    Public Property SettlementDate() As Date
        Get
            Return Me.settlementDateField
        End Get
        Set
            Me.settlementDateField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property SettlementDateSpecified() As Boolean
        Get
            Return Me.settlementDateFieldSpecified
        End Get
        Set
            Me.settlementDateFieldSpecified = value
        End Set
    End Property
    
    Public Property PaymentMechanism() As String
        Get
            Return Me.paymentMechanismField
        End Get
        Set
            Me.paymentMechanismField = value
        End Set
    End Property
End Class
