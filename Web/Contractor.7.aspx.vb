' Holds the Contractor page's nested value types: a grid mode flag and plain classes whose
' properties only read and write backing fields, with no validation or other logic. PageControls
' pairs a control id with a mandatory flag, PageControlsList wraps a list of them, and Account
' pairs a name with an id.
Imports System.Data.SqlClient
Imports BillMaster
Imports Newtonsoft.Json
Imports System.Web.UI.WebControls
Imports System.Web.Services

Partial Public Class Contractor
    Inherits PageBase
    ''' <summary>
    ''' Members carry the explicit values 1 and 2, so an unassigned GridFlag variable, which
    ''' defaults to 0, matches neither member.
    ''' </summary>
    Enum GridFlag
        GridBind = 1
        GridSearch = 2
    End Enum

    Public Class ProductDetails
        Public m_Category_Code As String

        ''' <summary>
        ''' The backing field is also Public, so a value set through the field or through the
        ''' property is the same string.
        ''' </summary>
        Public Property Category_Code() As String
            Get
                Return m_Category_Code
            End Get
            Set(value As String)
                m_Category_Code = value
            End Set
        End Property
        Public Category_name As String
        ''' <summary>
        ''' Tax_Scheme_Name has no field of its own and reads and writes Category_name, so setting
        ''' either one changes the other.
        ''' </summary>
        Public Property Tax_Scheme_Name() As String
            Get
                Return Category_name
            End Get
            Set(value As String)
                Category_name = value
            End Set
        End Property
        Public m_Contno As String
        Public Property Contno() As String
            Get
                Return m_Contno
            End Get
            Set(value As String)
                m_Contno = value
            End Set
        End Property
        Public m_Contnm As String
        Public Property Contnm() As String
            Get
                Return m_Contnm
            End Get
            Set(value As String)
                m_Contnm = value
            End Set
        End Property
    End Class

    Public Class Account
        Property Name() As String
            Get
                Return _name
            End Get
            Set(value As String)
                _name = value
            End Set
        End Property
        Property Id() As String
            Get
                Return _id
            End Get
            Set(value As String)
                _id = value
            End Set
        End Property

        ''' <summary>
        ''' Both backing fields start as Nothing until set.
        ''' </summary>
        Private _name As String
        Private _id As String
    End Class
    Public Class PageControls
        Private _CId As Integer
        Public Property CId() As Integer
            Get
                Return _CId
            End Get
            Set(value As Integer)
                _CId = value
            End Set
        End Property
        Private _IsMandatory As Boolean
        Public Property IsMandatory() As Boolean
            Get
                Return _IsMandatory
            End Get
            Set(value As Boolean)
                _IsMandatory = value
            End Set
        End Property
    End Class
    Public Class PageControlsList
        ''' <summary>
        ''' Stays Nothing until a list is assigned, because the getter does not create one.
        ''' </summary>
        Private _PageControls As List(Of PageControls)
        Public Property PageControls() As List(Of PageControls)
            Get
                Return _PageControls
            End Get
            Set(value As List(Of PageControls))
                _PageControls = value
            End Set
        End Property
    End Class


End Class
