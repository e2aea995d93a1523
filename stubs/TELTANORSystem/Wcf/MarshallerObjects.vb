' Stand-in for outside code that can't be had: the attachment service's marshalled types.

Namespace TELTANORSystem.WCFServices.Wrappers.MarshallerObjects

    ''' <summary>The kind of document an attachment belongs to (see AttachmentStore.DocTypeCode for the short codes).</summary>
    Public Enum AttachmentDocType
        Purchase_Order
        PurchaseOrder
        PurchaseMemo
        PurchaseModification
        Payment_Information
        POPayments
        Requisition
        APInvoice
        _TC
        CM
        RC
        CL
        PayablesEstPayable
        XCBLiability
    End Enum

    ''' <summary>The application asking the attachment service.</summary>
    Public Enum AttachmentAppID
        APPayments
    End Enum

    ''' <summary>The attachments of one document: Attachment_DataSet.Tables(0) has one row per file (columns of AttachmentStore.ToTable).</summary>
    Public Class AttachmentLookupdata
        Public Property Attachment_DataSet As New DataSet

        Public ReadOnly Property HasFiles As Boolean
            Get
                Return Attachment_DataSet.Tables.Count > 0 AndAlso Attachment_DataSet.Tables(0).Rows.Count > 0
            End Get
        End Property
    End Class

End Namespace
