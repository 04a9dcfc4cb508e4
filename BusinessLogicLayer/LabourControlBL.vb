' Forwards labour-control reads and saves, plus the report staging calls, to a fresh
' LabourControlDL per call. DeleteRPTLabourControl and InsertRPTLabourControl both take a user
' name and a computer name. GetRPTLabourControl takes the material, project list and GUID instead.
' Every value except the report material number is passed through unchanged.
Imports DataAccessLayer
Imports HEntityFramework

''' <summary>
''' Labour control (lead times per project) and its report staging table. Each method creates a new
''' LabourControlDL and passes its arguments through unchanged.
''' </summary>
Public Class LabourControlBL

    ''' <summary>
    ''' Page index and page size are forwarded with no bounds check.
    ''' </summary>
    Public Function GetLabourControl(ByVal intMaterialNo As Integer, ByVal strProjectList As String, ByVal intpageindex As Integer, ByVal intpagesize As Integer, ByVal GUID As Integer) As DataSet
        Dim objLabourControlDL As New LabourControlDL
        Return objLabourControlDL.GetLabourControl(intMaterialNo, strProjectList, intpageindex, intpagesize, GUID)
    End Function

    ''' <summary>
    ''' The whole LabourControl object is forwarded; nothing on it is read or set here.
    ''' </summary>
    Public Function InsertUpdate_LabourControl(ByVal LabourControl As LabourControl) As Integer
        Dim objLabourControlDL As New LabourControlDL
        Return objLabourControlDL.InsertUpdate_LabourControl(LabourControl)
    End Function

    Public Function GetProjectNameFromProjectNo(ByVal ProjectNo As Integer, ByVal GUID As Integer) As String
        Dim objLabourControlDL As New LabourControlDL
        Return objLabourControlDL.GetProjectNameFromProjectNo(ProjectNo, GUID)
    End Function

    Public Function GetLibraryList(ByVal GUID As Integer) As DataTable
        Dim objLabourControlDL As New LabourControlDL
        Return objLabourControlDL.GetLibraryList(GUID)
    End Function

    ''' <summary>
    ''' RoleId and UserId are strings while the library number and GUID are Integers.
    ''' </summary>
    Public Function GetProjectistLibraryWise(ByVal RoleId As String, ByVal intLibNo As Integer, ByVal GUID As Integer, ByVal UserId As String) As DataTable
        Dim objLabourControlDL As New LabourControlDL
        Return objLabourControlDL.GetProjectistLibraryWise(RoleId, intLibNo, GUID, UserId)
    End Function

    ''' <summary>
    ''' Takes the same four arguments as GetProjectistLibraryWise, so a caller passing identical
    ''' values asks for the count of that same list.
    ''' </summary>
    Public Function GetProjectistLibraryWiseCount(ByVal RoleId As String, ByVal intLibNo As Integer, ByVal GUID As Integer, ByVal UserId As String) As Integer
        Dim objLabourControlDL As New LabourControlDL
        Return objLabourControlDL.GetProjectistLibraryWiseCount(RoleId, intLibNo, GUID, UserId)
    End Function

    Public Function GetRPTLabourControl(ByVal intMaterialNo As String, ByVal strProjectList As String, ByVal GUID As Integer) As DataTable
        Dim objLabourControlDL As New LabourControlDL
        ' The material number arrives as a String and is turned into a number by Val. Val reads
        ' the leading numeric part: "125" gives 125, "12abc" gives 12, and "" or "abc" gives 0.
        Return objLabourControlDL.GetRPTLabourControl(Val(intMaterialNo), strProjectList, GUID)
    End Function

    ''' <summary>
    ''' Takes the user and computer names and returns the data layer's Integer.
    ''' </summary>
    Public Function DeleteRPTLabourControl(ByVal User_Name As String, ByVal Comp_Name As String) As Integer
        Dim objLabourControlDL As New LabourControlDL
        Return objLabourControlDL.DeleteRPTLabourControl(User_Name, Comp_Name)
    End Function

    ''' <summary>
    ''' Nine positional arguments. LEADTIME and POLeadTime are both Integers, so swapping them would
    ''' still compile.
    ''' </summary>
    Public Function InsertRPTLabourControl(ByVal projNo As Integer, ByVal ProjNm As String, ByVal Labour_NO As Integer, ByVal Labour_Name As String, ByVal LEADTIME As Integer, ByVal POLeadTime As Integer, ByVal GetUsrName As String, ByVal GetCompName As String, ByVal GUID As Integer) As Integer
        Dim objLabourControlDL As New LabourControlDL
        Return objLabourControlDL.InsertRPTLabourControl(projNo, ProjNm, Labour_NO, Labour_Name, LEADTIME, POLeadTime, GetUsrName, GetCompName, GUID)
    End Function

End Class
