' Stands in for the web-service client proxy DocumentManagementService (DocumentManagementService,
' DocumentManagementUtility) of the suite's document module (not shipped), and for the suite's
' DocumentPathName enum. Per organisation (GUID) and document type, TeldarexAdmin..Document_Path holds
' the folder (Default_Location, the third column callers read by position; it ends with a path
' separator) and TeldarexAdmin..Documents the attached files' records.
Namespace DocumentManagementService

    Public Class DocumentManagementService

        Public Function GetDocumentPath(ByVal DocType_Id As Integer, ByVal GUID As Integer) As DataSet
            Return AsDataSet(Table("SELECT DocType_Id, DocType_Name, Default_Location FROM TeldarexAdmin..Document_Path WHERE DocType_Id = @DocType_Id AND GUID = @GUID",
                                   "@DocType_Id", DocType_Id, "@GUID", GUID))
        End Function

        Public Function GetPurchaseDocumentDetails(ByVal DocType_Id As Integer, ByVal Ref_Id As Integer, ByVal GUID As Integer) As DataSet
            Return AsDataSet(Table("SELECT Doc_Id, DocType_Id, Ref_Id, Location, Remark FROM TeldarexAdmin..Documents WHERE DocType_Id = @DocType_Id AND Ref_Id = @Ref_Id AND GUID = @GUID ORDER BY Doc_Id",
                                   "@DocType_Id", DocType_Id, "@Ref_Id", Ref_Id, "@GUID", GUID))
        End Function

        ''' <summary>Params: Doc_Id (0 = new), DocType_Id, Ref_Id, Location (file name), Remark. Returns the Doc_Id.</summary>
        Public Function SavePurchaseDocumentInsertUpdate(ByVal Params() As String, ByVal GUID As Integer) As Integer
            Dim docId As Integer = CInt(Val(Params(0)))
            If docId <> 0 Then
                Execute("UPDATE TeldarexAdmin..Documents SET Location = @Location, Remark = @Remark WHERE Doc_Id = @Doc_Id AND GUID = @GUID",
                        "@Location", Params(3), "@Remark", Params(4), "@Doc_Id", docId, "@GUID", GUID)
                Return docId
            End If
            Dim args() As Object = {"@GUID", GUID, "@DocType_Id", CInt(Val(Params(1))), "@Ref_Id", CInt(Val(Params(2))), "@Location", Params(3), "@Remark", Params(4)}
            Execute("INSERT INTO TeldarexAdmin..Documents (GUID, DocType_Id, Ref_Id, Location, Remark) VALUES (@GUID, @DocType_Id, @Ref_Id, @Location, @Remark)", args)
            Return CInt(Scalar("SELECT MAX(Doc_Id) FROM TeldarexAdmin..Documents WHERE GUID = @GUID AND DocType_Id = @DocType_Id AND Ref_Id = @Ref_Id AND Location = @Location", args))
        End Function

        ''' <summary>The number of records removed.</summary>
        Public Function RemoveDocument(ByVal Doc_Id As Integer, ByVal GUID As Integer) As Integer
            Return Execute("DELETE FROM TeldarexAdmin..Documents WHERE Doc_Id = @Doc_Id AND GUID = @GUID", "@Doc_Id", Doc_Id, "@GUID", GUID)
        End Function

        Private Shared Function AsDataSet(ByVal dt As DataTable) As DataSet
            Dim ds As New DataSet
            ds.Tables.Add(dt)
            Return ds
        End Function

    End Class

    Public Class DocumentManagementUtility
        ''' <summary>raBill: the App's Constants.DocTypeID.RABill_WorkFlow, where the RA-bill workflow PDFs go.</summary>
        Public Enum DocType
            raBill = 3
        End Enum
    End Class

End Namespace

''' <summary>Document types that hold a path rather than documents. No caller fixes the number; 34 is free in Constants.DocTypeID.</summary>
Public Enum DocumentPathName
    ClientLogoPath = 34
End Enum
