' Builds the JSON request body for an e-tax document inquiry. GetPayload_Inquiry looks up the
' invoice's DocuType in SOInvHD through PublicVar.GetDataTable on PublicVar.Conn. It maps that
' value through the doc_type table to a document-type string, then serializes it together with the
' class's tax id, branch code and fixed file and status flags.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports Newtonsoft.Json
Imports System.Data.Sql

Public Class eTax_AM


    Private _conn As New SqlClient.SqlConnection
    Private _payload As String = ""

    Private _callbackUrl = "https://etax.example/callback/webhook.php"
    ''' <summary>
    ''' _tax_id and _brch_code are written into every inquiry payload as tax_id and branch_code.
    ''' </summary>
    Private _tax_id As String = "0000000000000"
    Private _brch_code As String = "00000"
    Private _email_system As String = "it@company.example"


    ''' <summary>
    ''' Keys are document codes, both numeric ones and T-prefixed ones; each value pairs a bilingual
    ''' label with the snake_case string the payload carries. Only the entries "T03" and "81" are
    ''' read in this class.
    ''' </summary>
    Private doc_type As Dictionary(Of String, Document_KBANK) = New Dictionary(Of String, Document_KBANK) From {{"80", New Document_KBANK() With {
                .Description = "ใบเพิ่มหนี้ (Debit note)",
                .DocumentType = "debit_note"
            }},
                {"81", New Document_KBANK() With {
                .Description = "ใบลดหนี้ (Credit note)",
                .DocumentType = "credit_note"
            }},
                {"380", New Document_KBANK() With {
                .Description = "ใบแจ้งหนี้ (Invoice)",
                .DocumentType = "invoice"
            }},
                {"388", New Document_KBANK() With {
                .Description = "ใบกำกับภาษี (Tax Invoice)",
                .DocumentType = "tax_invoice"
            }},
                {"T01", New Document_KBANK() With {
                .Description = "ใบเสร็จรับเงิน (Receipt)",
                .DocumentType = "receipt"
            }},
                {"T02", New Document_KBANK() With {
                .Description = "ใบแจ้งหนี้/ใบกำกับภาษี (Invoice/ Tax Invoice)",
                .DocumentType = "invoice_or_tax_invoice"
            }},
                {"T03", New Document_KBANK() With {
                .Description = "ใบเสร็จรับเงิน/ ใบกำกับภาษี (Receipt/ Tax Invoice)",
                .DocumentType = "receipt_or_tax_invoice"
            }},
                {"T04", New Document_KBANK() With {
                .Description = "ใบส่งของ/ ใบกำกับภาษี (Delivery order/ Tax Invoice)",
                .DocumentType = "delivery_order_or_tax_invoice"
            }},
                {"T05", New Document_KBANK() With {
                .Description = "ใบกำกับภาษีอย่างย่อ (Abbreviated Tax Invoice)",
                .DocumentType = "tax_invoice_abb"
            }},
                {"T06", New Document_KBANK() With {
                .Description = "ใบเสร็จรับเงิน/ ใบกำกับภาษีอย่างย่อ (Receipt/Abbreviated TaxInvoice)",
                .DocumentType = "receipt_or_tax_invoice_abb"
            }},
                {"T07", New Document_KBANK() With {
                .Description = "ใบแจ้งยกเลิก (Cancellation note)",
                .DocumentType = "cancel_notice"
            }}}


    ''' <summary>
    ''' Returns the serialized inquiry JSON, or an empty string when no SOInvHD row has this
    ''' eTaxInvNo.
    ''' </summary>
    Public Function GetPayload_Inquiry(eTaxInvNo As String) As String
        Dim strSql As String = ""
        Dim dt As New DataTable
        Dim document_type As String = ""

        ' Single quotes are doubled, so an invoice number such as AB'12 becomes AB''12 and stays
        ' inside the SQL string literal.
        strSql = "SELECT SOInvHD.DocuType FROM SOInvHD WHERE eTaxInvNo='" & Replace(eTaxInvNo, "'", "''") & "'"
        dt = PublicVar.GetDataTable(strSql, PublicVar.Conn)

        ' The early return disposes the DataTable and hands back "" so a caller can tell that the
        ' invoice number is unknown.
        If dt.Rows.Count = 0 Then
            dt.Dispose()
            Return ""
        End If

        ' DocuType 107 maps to receipt_or_tax_invoice and 109 to credit_note; any other value
        ' leaves document_type empty, yet the payload is still built and returned.
        Select Case CInt(dt.Rows(0)("DocuType"))
            Case 107
                document_type = doc_type("T03").DocumentType
            Case 109
                document_type = doc_type("81").DocumentType
        End Select

        Dim Parameter = New Dictionary(Of String, String)

        Parameter.Add("tax_id", _tax_id)
        Parameter.Add("branch_code", _brch_code)
        Parameter.Add("invoice_number", eTaxInvNo)
        Parameter.Add("document_type", document_type)
        ' request_file and request_status are constants, identical in every payload this method
        ' produces.
        Parameter.Add("request_file", "PDF")
        Parameter.Add("request_status", "YES")

        Return JsonConvert.SerializeObject(Parameter)
    End Function




End Class

''' <summary>
''' Value type of doc_type: Description is a readable label, and DocumentType is the string placed
''' in payloads.
''' </summary>
Friend Class Document_KBANK
    Public Property Description As String
    Public Property DocumentType As String
End Class
