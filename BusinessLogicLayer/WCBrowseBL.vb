' Thin business layer over WCBrowseDL for browsing, approving, deleting and importing
' work-completion records. Almost every method builds a fresh WCBrowseDL per call and returns its
' result unchanged, so no state is shared between calls. GetWCBrowse is the one method that
' reshapes data: it adds a computed amount and a status label to the first table before returning
' it. ExpRpt_WCDebitBrowse skips WCBrowseDL and calls a reporting stored procedure directly
' through SQLHelper.
Imports System.Data
Imports System.Data.SqlClient
Imports DataAccessLayer

Public Class WCBrowseBL

    Public Function WCApprove(ByVal intWCId As Integer, ByVal strUserName As String) As Integer
        Dim objWCBrowseDL As New WCBrowseDL
        Return objWCBrowseDL.WCApprove(intWCId, strUserName)
    End Function

    Public Function GetUserRightsToApproveWC(ByVal strUserName As String) As DataTable
        Dim objWCBrowseDL As New WCBrowseDL
        Return objWCBrowseDL.GetUserRightsToApproveWC(strUserName)
    End Function
    Public Function GetWORevisionNo(ByVal intProjId As Integer, ByVal intWONo As Integer) As DataTable
        Dim objWCBrowseDL As New WCBrowseDL
        Return objWCBrowseDL.GetWORevisionNo(intProjId, intWONo)
    End Function

    ''' <summary>
    ''' Dates arrive as strings and paging as a page index and page size. Every filter goes to the
    ''' data layer unchanged, so the meaning of values such as zero is decided there.
    ''' </summary>
    Public Function GetWCBrowse(ByVal intProjId As Integer, ByVal intLabourId As Integer, ByVal intContractorId As Integer, ByVal intWONO As Integer, ByVal intWORevNO As Integer, ByVal intSuppId As Integer, ByVal intApproved As Integer, ByVal intBilled As Integer, ByVal dtFromDate As String, ByVal dtToDate As String, ByVal intPageIndex As Integer, ByVal intPageSize As Integer, ByVal GUID As String) As DataSet
        Dim objWCBrowseDL As New WCBrowseDL
        Dim dsWCBrowse As DataSet
        dsWCBrowse = objWCBrowseDL.GetWCBrowse(intProjId, intLabourId, intContractorId, intWONO, intWORevNO, intSuppId, intApproved, intBilled, dtFromDate, dtToDate, intPageIndex, intPageSize, GUID)

        ' The two derived columns are added to the first result table only, so the data layer must
        ' return at least one table or this line fails.
        dsWCBrowse.Tables(0).Columns.Add(New DataColumn("Amount", Type.GetType("System.Decimal")))
        dsWCBrowse.Tables(0).Columns.Add(New DataColumn("StatusName", Type.GetType("System.String")))
        ' AcceptChanges after the schema change, and again after the loop, leaves every row
        ' Unchanged. A caller that binds or saves this DataSet then sees the computed values as
        ' original data rather than pending edits.
        dsWCBrowse.AcceptChanges()

        Dim drInner As DataRow
        For Each drInner In dsWCBrowse.Tables(0).Rows
            ' Amount is quantity times rate times the stage percentage taken as a fraction:
            ' Qty_completed 10, Rate 50 and Ps_Percent 40 give 10 * 50 * 40 * 0.01 = 200. The
            ' columns are late-bound Objects, so each row needs numeric, non-null values here.
            drInner("Amount") = (drInner("Qty_completed") * drInner("Rate") * drInner("Ps_Percent") * 0.01)
            ' Only a status of exactly 1 is labelled Approved; every other value, including 0,
            ' becomes Unapproved.
            If drInner("status") = 1 Then
                drInner("StatusName") = "Approved"
            Else
                drInner("StatusName") = "Unapproved"
            End If
        Next
        dsWCBrowse.Tables(0).AcceptChanges()

        Return dsWCBrowse
    End Function
    Public Function GetWorkOrderDetailsForExport(ByVal intProjId As Integer, ByVal intLabourId As Integer, ByVal intContractorId As Integer, ByVal intWONO As Integer, ByVal intWORevNO As Integer) As DataSet
        Dim objWCBrowseDL As New WCBrowseDL
        Return objWCBrowseDL.GetWorkOrderDetailsForExport(intProjId, intLabourId, intContractorId, intWONO, intWORevNO)
    End Function

    Public Function GetContractorIdForExport(ByVal intWONO As Integer) As Integer
        Dim objWCBrowseDL As New WCBrowseDL
        Return objWCBrowseDL.GetContractorIdForImport(intWONO)
    End Function

    Public Function GetWODetailIDIdForImport(ByVal intWONO As Integer, ByVal WODetailId As Integer) As Integer
        Dim objWCBrowseDL As New WCBrowseDL
        Return objWCBrowseDL.GetWODetailIDIdForImport(intWONO, WODetailId)
    End Function
    Public Function GetPSIDIdForImport(ByVal WODetailId As Integer, ByVal PSID As Integer) As Integer
        Dim objWCBrowseDL As New WCBrowseDL
        Return objWCBrowseDL.GetPSIDIdForImport(WODetailId, PSID)
    End Function

    Public Function GetWODetail(ByVal WODetailId As Integer) As DataTable
        Dim objPSDL As New WCBrowseDL
        Return objPSDL.GetWODetail(WODetailId)
    End Function
    Public Function GetWODetailTotalQtyCompleted(ByVal PSID As Integer) As Double
        Dim objPSDL As New WCBrowseDL
        Return objPSDL.GetWODetailTotalQtyCompleted(PSID)
    End Function
    Public Function GetWODetailTotalQty(ByVal WODetailId As Integer) As Double
        Dim objPSDL As New WCBrowseDL
        Return objPSDL.GetWODetailTotalQty(WODetailId)
    End Function
    Public Function GetDoNotAllowPartialCompletion() As Integer
        Dim objWCBrowseDL As New WCBrowseDL
        Return objWCBrowseDL.GetDoNotAllowPartialCompletion()
    End Function

    Public Function GetCompletedQtyFromDPR(ByVal WO_NO As Integer, ByVal PS_ID As Integer) As Integer
        Dim objWCBrowseDL As New WCBrowseDL
        Return objWCBrowseDL.GetCompletedQtyFromDPR(WO_NO, PS_ID)
    End Function
    Public Function PSInsertUpdate(ByVal intPSId As Integer, ByVal strPSDescription As String, ByVal decPSPercent As Decimal, ByVal intWODetailId As Integer) As Integer
        Dim objPSDL As New WCBrowseDL
        Return objPSDL.PSInsertUpdate(intPSId, strPSDescription, decPSPercent, intWODetailId)
    End Function
    Public Function CheckRaBillIdToCheckWorkCompletion(ByVal WcID As Integer) As Boolean
        Dim objWCDL As New WCBrowseDL
        Return objWCDL.CheckRaBillIdToCheckWorkCompletion(WcID)
    End Function

    Public Function WorkCompDelete(ByVal WcID As Integer, ByVal usernm As String) As Integer
        Dim objWorkCompDL As New WCBrowseDL
        Return objWorkCompDL.WorkCompDelete(WcID, usernm)
    End Function
    ''' <summary>
    ''' Every argument is a string, and only the two dates are converted here. Convert.ToDateTime
    ''' throws on an unparseable date before the procedure runs, while the remaining filters are
    ''' sent as strings for the procedure to interpret.
    ''' </summary>
    Public Function ExpRpt_WCDebitBrowse(ByVal Projectno As String, ByVal ContractorNo As String, ByVal LabourNo As String, ByVal WONO As String, ByVal WORevNo As String, _
                                         ByVal dtFromDate As String, ByVal dtToDate As String, ByVal UnBilled As String, ByVal ExecutedBy As String, ByVal Billed As String, _
                                         ByVal Approved As String, ByVal UnApproved As String, ByVal PageIndex As String) As DataSet

        Dim SQLNotes As New SQLHelper
        Dim sqlparams As New Dictionary(Of String, Object)
        sqlparams.Add("@ProjNo", Projectno)
        sqlparams.Add("@LabourNo", LabourNo)
        sqlparams.Add("@ContractorId", ContractorNo)
        sqlparams.Add("@WONO", WONO)
        sqlparams.Add("@WoRevNo", WORevNo)
        sqlparams.Add("@SuppId", ExecutedBy)
        sqlparams.Add("@Approved", Approved)
        sqlparams.Add("@Billed", Billed)
        sqlparams.Add("@FromDate", Convert.ToDateTime(dtFromDate))
        sqlparams.Add("@ToDate", Convert.ToDateTime(dtToDate))
        sqlparams.Add("@PageIndex", PageIndex)
        ' The name is built as catalog..procedure, the SQL Server form that names the procedure in
        ' the database given by Catalog.HighriseReports under its default schema.
        Return SQLNotes.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_WCDebitBrowse", sqlparams, Nothing)


    End Function

End Class
