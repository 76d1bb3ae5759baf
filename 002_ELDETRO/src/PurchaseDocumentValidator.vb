' Checks a chosen invoice file before upload. It returns an empty string when the file passes,
' otherwise the first failing reason as user-facing text. DocumentFilter feeds the open-file
' dialog.
Imports System.IO

Public Module PurchaseDocumentValidator
    ''' <summary>
    ''' 25 × 1024 × 1024 = 26,214,400 bytes; a file of exactly that size passes.
    ''' </summary>
    Public Const MaxUploadBytes As Long = 25L * 1024L * 1024L
    Public Const DocumentFilter As String = "Invoice documents (*.pdf;*.jpg;*.jpeg;*.png;*.bmp;*.tif;*.tiff;*.webp)|*.pdf;*.jpg;*.jpeg;*.png;*.bmp;*.tif;*.tiff;*.webp|PDF files (*.pdf)|*.pdf|Image files (*.jpg;*.jpeg;*.png;*.bmp;*.tif;*.tiff;*.webp)|*.jpg;*.jpeg;*.png;*.bmp;*.tif;*.tiff;*.webp|All files (*.*)|*.*"

    Public Function ValidateInvoiceDocument(ByVal fileName As String) As String
        If String.IsNullOrWhiteSpace(fileName) Then Return "No invoice file was selected."
        If Not File.Exists(fileName) Then Return "The selected invoice file was not found."

        ' The extension match ignores case, so "SCAN.PDF" passes. The matching Case has no body
        ' and continues to the size check.
        Select Case Path.GetExtension(fileName).ToLowerInvariant()
            Case ".pdf", ".jpg", ".jpeg", ".png", ".bmp", ".tif", ".tiff", ".webp"
            Case Else
                Return "Select a PDF or supported image file."
        End Select

        ' Errors while reading the length are returned as text with the exception's message rather
        ' than thrown.
        Try
            Dim size As Long = New FileInfo(fileName).Length
            If size = 0 Then Return "The selected invoice file is empty."
            If size > MaxUploadBytes Then Return "The selected invoice file exceeds the 25 MB limit."
        Catch ex As Exception
            Return "The selected invoice file could not be read: " & ex.Message
        End Try

        Return ""
    End Function
End Module
