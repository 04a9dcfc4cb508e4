' Checks that the module list returned by the data layer reads the Modules table of the database
' named in the site's config. The test writes a known module row over SqlClient, points the data
' layer at the same connection string, and then looks for that row.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml.Linq
Imports Xunit

' The login page's module list read from MariaDB through the SQL Server stand-in (scripts/test.sh starts them).
Public Class ModulesTests

    ''' <summary>
    ''' Reads Web.config two folders above the test output folder. An add element without a name
    ''' attribute gives Nothing and is skipped. First throws if no element carries the name.
    ''' </summary>
    Private Shared Function ConnectionString(name As String) As String
        Dim config = XDocument.Load(Path.Combine(TestBin, "..", "..", "Web", "Web.config"))
        Return config.Descendants("add").First(Function(e) CStr(e.Attribute("name")) = name).Attribute("connectionString").Value
    End Function

    <Fact>
    Public Sub GetModulesListsTheModulesTable()
        Dim cs = ConnectionString("ApplicationServices")
        ' Deleting before inserting makes the test rerunnable, because a row 9001 left by an
        ' earlier run is replaced.
        Using con As New SqlConnection(cs), cmd As New SqlCommand("DELETE FROM AdminTool..Modules WHERE Module_Id = @Id; INSERT INTO AdminTool..Modules (Module_Id, Module_Name, Virtual_Directory, Landing_Page) VALUES (@Id, @Name, 'ModulesTest', 'Default.aspx')", con)
            cmd.Parameters.AddWithValue("@Id", 9001)
            cmd.Parameters.AddWithValue("@Name", "Modules test")
            con.Open()
            cmd.ExecuteNonQuery()
        End Using
        ' Must be set before GetModules so that the data layer queries the database the row was
        ' just written to.
        DataAccessLayer.DBConnectionDL.SetConnectionString = cs

        Dim modules = New DataAccessLayer.DataAccess().GetModules()

        ' Single fails on zero or several matches, so this also checks that the id is listed once.
        Dim row = modules.Select("Module_Id = 9001").Single()
        Assert.Equal("Modules test", row("Module_Name"))
        Assert.Equal("ModulesTest", row("Virtual_Directory"))
    End Sub

End Class
