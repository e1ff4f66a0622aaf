Imports System.IO
Imports System.Xml.Linq

''' <summary>
''' The connection strings of the ini file: the entries
''' &lt;configuration&gt;&lt;connectionStrings&gt;&lt;add name="ConnectionMSSQL" providerName="System.Data.SqlClient" connectionString="..."/&gt;
''' in file order; ConnectionIndex picks one.
''' </summary>
Public Class C_ConnStr
   ''' <summary>Set by WfpCommCore.C_SharedData.IniFilePath. Friend, so that programs importing both classes see only C_SharedData's.</summary>
   Friend Shared Property IniFilePath As String = ""
   Public Shared Property ID_User As Integer = 0
   Public Shared Property ConnectionIndex As Integer = 0

   Private Shared Function Entries(xd As XDocument) As List(Of XElement)
      Return xd.Elements("configuration").Elements("connectionStrings").Elements("add").
         Where(Function(a) CStr(a.Attribute("name")) = "ConnectionMSSQL" AndAlso CStr(a.Attribute("providerName")) = "System.Data.SqlClient").ToList
   End Function

   ''' <summary>The connection string at ConnectionIndex; "" when the ini has none there.</summary>
   Public Shared Function ConnStr() As String
      If IniFilePath = "" OrElse Not File.Exists(IniFilePath) Then Return ""
      Dim l = Entries(XDocument.Load(IniFilePath))
      If ConnectionIndex < 0 OrElse ConnectionIndex >= l.Count Then Return ""
      Return CStr(l(ConnectionIndex).Attribute("connectionString"))
   End Function

   ''' <summary>Stores the string in the ini's entry at ConnectionIndex, adding the entry when there is none.</summary>
   Public Shared Sub ConnStr_Save(ByVal strConn As String)
      WfpOpenXMLCore.C_XML.IniXmlConfigOpen(IniFilePath)
      Dim xd = XDocument.Load(IniFilePath)
      Dim l = Entries(xd)
      If ConnectionIndex >= 0 AndAlso ConnectionIndex < l.Count Then
         l(ConnectionIndex).SetAttributeValue("connectionString", strConn)
      Else
         Dim sec = xd.Root.Element("connectionStrings")
         If sec Is Nothing Then
            sec = New XElement("connectionStrings")
            xd.Root.Add(sec)
         End If
         sec.Add(New XElement("add", New XAttribute("name", "ConnectionMSSQL"), New XAttribute("providerName", "System.Data.SqlClient"), New XAttribute("connectionString", strConn)))
         ConnectionIndex = l.Count
      End If
      xd.Save(IniFilePath)
   End Sub

   ''' <summary>Initial Catalog (or Database) of the connection in use.</summary>
   Public Shared Function GetDBName() As String
      For Each p In C_Data.GetSqlConnectionString().Split(";"c)
         Dim i = p.IndexOf("="c)
         If i > 0 AndAlso {"INITIAL CATALOG", "DATABASE"}.Contains(p.Substring(0, i).Trim.ToUpperInvariant) Then Return p.Substring(i + 1).Trim
      Next
      Return ""
   End Function
End Class
