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

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01", IsNullable:=false)>  _
Public Class AuditFile
    
    Private headerField As New Header
    
    Private masterFilesField() As Object
    
    Private generalLedgerEntriesField As AuditFileGeneralLedgerEntries
    
    Private sourceDocumentsField() As AuditFileSalesInvoices
    
    Public Property Header() As Header
        Get
            Return Me.headerField
        End Get
        Set
            Me.headerField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlArrayItemAttribute("Customer", GetType(Customer), IsNullable:=false),  _
     System.Xml.Serialization.XmlArrayItemAttribute("GeneralLedger", GetType(GeneralLedger), IsNullable:=false),  _
     System.Xml.Serialization.XmlArrayItemAttribute("Product", GetType(Product), IsNullable:=false),  _
     System.Xml.Serialization.XmlArrayItemAttribute("Supplier", GetType(Supplier), IsNullable:=false),  _
     System.Xml.Serialization.XmlArrayItemAttribute("TaxTable", GetType(MasterFilesTaxTable), IsNullable:=false)>  _
    Public Property MasterFiles() As Object()
        Get
            Return Me.masterFilesField
        End Get
        Set
            Me.masterFilesField = value
        End Set
    End Property
    
    Public Property GeneralLedgerEntries() As AuditFileGeneralLedgerEntries
        Get
            Return Me.generalLedgerEntriesField
        End Get
        Set
            Me.generalLedgerEntriesField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlArrayItemAttribute("SalesInvoices", IsNullable:=false)>  _
    Public Property SourceDocuments() As AuditFileSalesInvoices()
        Get
            Return Me.sourceDocumentsField
        End Get
        Set
            Me.sourceDocumentsField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01", IsNullable:=false)>  _
Public Class Header
    
    Private auditFileVersionField As String
    
    Private companyIDField As String
    
    Private taxRegistrationNumberField As String
    
    Private taxAccountingBasisField As String
    
    Private companyNameField As String
    
    Private companyAddressField As New AddressStructure
    
    Private fiscalYearField As String
    
    Private startDateField As Date
    
    Private endDateField As Date
    
    Private currencyCodeField As String
    
    Private dateCreatedField As Date
    
    Private productIDField As String
    
    Private productVersionField As String
    
    Public Property AuditFileVersion() As String
        Get
            Return Me.auditFileVersionField
        End Get
        Set
            Me.auditFileVersionField = value
        End Set
    End Property
    
    Public Property CompanyID() As String
        Get
            Return Me.companyIDField
        End Get
        Set
            Me.companyIDField = value
        End Set
    End Property
    
    Public Property TaxRegistrationNumber() As String
        Get
            Return Me.taxRegistrationNumberField
        End Get
        Set
            Me.taxRegistrationNumberField = value
        End Set
    End Property
    
    Public Property TaxAccountingBasis() As String
        Get
            Return Me.taxAccountingBasisField
        End Get
        Set
            Me.taxAccountingBasisField = value
        End Set
    End Property
    
    Public Property CompanyName() As String
        Get
            Return Me.companyNameField
        End Get
        Set
            Me.companyNameField = value
        End Set
    End Property
    
    Public Property CompanyAddress() As AddressStructure
        Get
            Return Me.companyAddressField
        End Get
        Set
            Me.companyAddressField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(DataType:="integer")>  _
    Public Property FiscalYear() As String
        Get
            Return Me.fiscalYearField
        End Get
        Set
            Me.fiscalYearField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
    Public Property StartDate() As Date
        Get
            Return Me.startDateField
        End Get
        Set
            Me.startDateField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
    Public Property EndDate() As Date
        Get
            Return Me.endDateField
        End Get
        Set
            Me.endDateField = value
        End Set
    End Property
    
    Public Property CurrencyCode() As String
        Get
            Return Me.currencyCodeField
        End Get
        Set
            Me.currencyCodeField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
    Public Property DateCreated() As Date
        Get
            Return Me.dateCreatedField
        End Get
        Set
            Me.dateCreatedField = value
        End Set
    End Property
    
    Public Property ProductID() As String
        Get
            Return Me.productIDField
        End Get
        Set
            Me.productIDField = value
        End Set
    End Property
    
    Public Property ProductVersion() As String
        Get
            Return Me.productVersionField
        End Get
        Set
            Me.productVersionField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01")>  _
Public Class AddressStructure
    
    Private addressDetailField As String
    
    Private cityField As String
    
    Private postalCodeField As String
    
    Private countryField As String
    
    Public Property AddressDetail() As String
        Get
            Return Me.addressDetailField
        End Get
        Set
            Me.addressDetailField = value
        End Set
    End Property
    
    Public Property City() As String
        Get
            Return Me.cityField
        End Get
        Set
            Me.cityField = value
        End Set
    End Property
    
    Public Property PostalCode() As String
        Get
            Return Me.postalCodeField
        End Get
        Set
            Me.postalCodeField = value
        End Set
    End Property
    
    Public Property Country() As String
        Get
            Return Me.countryField
        End Get
        Set
            Me.countryField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01", IsNullable:=false)>  _
Public Class GeneralLedger
    
    Private accountIDField As String
    
    Private accountDescriptionField As String
    
    Private openingDebitBalanceField As Decimal
    
    Private openingCreditBalanceField As Decimal
    
    Private closingDebitBalanceField As Decimal
    
    Private closingCreditBalanceField As Decimal
    
    Public Property AccountID() As String
        Get
            Return Me.accountIDField
        End Get
        Set
            Me.accountIDField = value
        End Set
    End Property
    
    Public Property AccountDescription() As String
        Get
            Return Me.accountDescriptionField
        End Get
        Set
            Me.accountDescriptionField = value
        End Set
    End Property
    
    Public Property OpeningDebitBalance() As Decimal
        Get
            Return Me.openingDebitBalanceField
        End Get
        Set
            Me.openingDebitBalanceField = value
        End Set
    End Property
    
    Public Property OpeningCreditBalance() As Decimal
        Get
            Return Me.openingCreditBalanceField
        End Get
        Set
            Me.openingCreditBalanceField = value
        End Set
    End Property
    
    Public Property ClosingDebitBalance() As Decimal
        Get
            Return Me.closingDebitBalanceField
        End Get
        Set
            Me.closingDebitBalanceField = value
        End Set
    End Property
    
    Public Property ClosingCreditBalance() As Decimal
        Get
            Return Me.closingCreditBalanceField
        End Get
        Set
            Me.closingCreditBalanceField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01", IsNullable:=false)>  _
Public Class Customer
    
    Private customerIDField As String
    
    Private customerTaxIDField As String
    
    Private companyNameField As String
    
    Private billingAddressField As New AddressStructure
    
    Private telephoneField As String
    
    Private emailField As String
    
    Private websiteField As String
    
    Public Property CustomerID() As String
        Get
            Return Me.customerIDField
        End Get
        Set
            Me.customerIDField = value
        End Set
    End Property
    
    Public Property CustomerTaxID() As String
        Get
            Return Me.customerTaxIDField
        End Get
        Set
            Me.customerTaxIDField = value
        End Set
    End Property
    
    Public Property CompanyName() As String
        Get
            Return Me.companyNameField
        End Get
        Set
            Me.companyNameField = value
        End Set
    End Property
    
    Public Property BillingAddress() As AddressStructure
        Get
            Return Me.billingAddressField
        End Get
        Set
            Me.billingAddressField = value
        End Set
    End Property
    
    Public Property Telephone() As String
        Get
            Return Me.telephoneField
        End Get
        Set
            Me.telephoneField = value
        End Set
    End Property
    
    Public Property Email() As String
        Get
            Return Me.emailField
        End Get
        Set
            Me.emailField = value
        End Set
    End Property
    
    Public Property Website() As String
        Get
            Return Me.websiteField
        End Get
        Set
            Me.websiteField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01", IsNullable:=false)>  _
Public Class Supplier
    
    Private supplierIDField As String
    
    Private supplierTaxIDField As String
    
    Private companyNameField As String
    
    Private billingAddressField As New AddressStructure
    
    Public Property SupplierID() As String
        Get
            Return Me.supplierIDField
        End Get
        Set
            Me.supplierIDField = value
        End Set
    End Property
    
    Public Property SupplierTaxID() As String
        Get
            Return Me.supplierTaxIDField
        End Get
        Set
            Me.supplierTaxIDField = value
        End Set
    End Property
    
    Public Property CompanyName() As String
        Get
            Return Me.companyNameField
        End Get
        Set
            Me.companyNameField = value
        End Set
    End Property
    
    Public Property BillingAddress() As AddressStructure
        Get
            Return Me.billingAddressField
        End Get
        Set
            Me.billingAddressField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01", IsNullable:=false)>  _
Public Class Product
    
    Private productTypeField As String
    
    Private productCodeField As String
    
    Private productGroupField As String
    
    Private productDescriptionField As String
    
    Private productNumberCodeField As String
    
    Public Property ProductType() As String
        Get
            Return Me.productTypeField
        End Get
        Set
            Me.productTypeField = value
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
    
    Public Property ProductGroup() As String
        Get
            Return Me.productGroupField
        End Get
        Set
            Me.productGroupField = value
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
    
    Public Property ProductNumberCode() As String
        Get
            Return Me.productNumberCodeField
        End Get
        Set
            Me.productNumberCodeField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01")>  _
Public Class AuditFileGeneralLedgerEntries
    
    Private numberOfEntriesField As String
    
    Private totalDebitField As Decimal
    
    Private totalCreditField As Decimal
    
    Private journalField() As AuditFileGeneralLedgerEntriesJournal
    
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
    
    <System.Xml.Serialization.XmlElementAttribute("Journal")>  _
    Public Property Journal() As AuditFileGeneralLedgerEntriesJournal()
        Get
            Return Me.journalField
        End Get
        Set
            Me.journalField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01")>  _
Public Class AuditFileGeneralLedgerEntriesJournalTransactionLine
    
    Private recordIDField As String
    
    Private accountIDField As String
    
    Private systemEntryDateField As Date
    
    Private descriptionField As String
    
    Private itemField As Decimal
    
    Private itemElementNameField As ItemChoiceType
    
    Public Property RecordID() As String
        Get
            Return Me.recordIDField
        End Get
        Set
            Me.recordIDField = value
        End Set
    End Property
    
    Public Property AccountID() As String
        Get
            Return Me.accountIDField
        End Get
        Set
            Me.accountIDField = value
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
    
    Public Property Description() As String
        Get
            Return Me.descriptionField
        End Get
        Set
            Me.descriptionField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("CreditAmount", GetType(System.Decimal)),  _
     System.Xml.Serialization.XmlElementAttribute("DebitAmount", GetType(System.Decimal)),  _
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
    Public Property ItemElementName() As ItemChoiceType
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
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01", IncludeInSchema:=false)>  _
Public Enum ItemChoiceType
    
    CreditAmount
    
    DebitAmount
End Enum

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:OECD:StandardAuditFile-Tax:PT_1.00_01", IncludeInSchema:=false)>  _
Public Enum ItemChoiceType1
    
    CurrencyCreditAmount
    
    CurrencyDebitAmount
End Enum
