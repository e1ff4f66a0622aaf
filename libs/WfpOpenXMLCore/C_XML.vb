Imports System.IO
Imports System.Xml.Linq

''' <summary>
''' The XML ini file of the programs:
''' &lt;configuration&gt;
'''   &lt;appSettings&gt;&lt;add key="..." value="..."/&gt;&lt;/appSettings&gt;            (IniXmlConfigKey, SaveXmlConfigKey)
'''   &lt;ribbonSettings&gt;&lt;add key="..." value="..."/&gt;&lt;/ribbonSettings&gt;      (IniXmlConfigRibbonKey)
'''   &lt;userSettings&gt;&lt;user name="WINDOWS USER"&gt;&lt;add .../&gt;&lt;/user&gt;&lt;/userSettings&gt;   (IniXmlConfigUser, SaveXmlConfigUser)
'''   &lt;connectionStrings&gt;&lt;add name="ConnectionMSSQL" providerName="System.Data.SqlClient" connectionString="..."/&gt;&lt;/connectionStrings&gt;
''' &lt;/configuration&gt;
''' The user settings live in a section per Environment.UserName of the ini file named last (by
''' IniXmlConfigOpen or any call that names a path).
''' </summary>
Public Class C_XML
   Private Shared _iniPath As String = ""

   ''' <summary>Creates the ini file with its empty sections when it is missing, and makes it the current one.</summary>
   Public Shared Sub IniXmlConfigOpen(ByVal strPath As String)
      _iniPath = strPath
      If Not File.Exists(strPath) Then
         Dim xd As New XDocument(New XElement("configuration", New XElement("appSettings"), New XElement("ribbonSettings"), New XElement("connectionStrings")))
         xd.Save(strPath)
      End If
   End Sub

   ''' <summary>Writes the default where the key is missing; gives the key's value.</summary>
   Public Shared Function IniXmlConfigKey(ByVal strKey As String, ByVal strDefault As String, ByVal strPath As String, Optional ByVal strComment As String = "") As String
      Return SetDefault(strPath, {"appSettings"}, strKey, strDefault, strComment)
   End Function
   ''' <summary>The key's value, "" when missing.</summary>
   Public Shared Function IniXmlConfigKey(ByVal strKey As String, ByVal strPath As String) As String
      Return Read(strPath, {"appSettings"}, strKey)
   End Function
   Public Shared Sub SaveXmlConfigKey(ByVal strKey As String, ByVal strValue As String, ByVal strPath As String)
      Write(strPath, {"appSettings"}, strKey, strValue, "")
   End Sub

   Public Shared Function IniXmlConfigRibbonKey(ByVal strKey As String, ByVal strDefault As String, ByVal strPath As String, Optional ByVal strComment As String = "") As String
      Return SetDefault(strPath, {"ribbonSettings"}, strKey, strDefault, strComment)
   End Function
   Public Shared Function IniXmlConfigRibbonKey(ByVal strKey As String, ByVal strPath As String) As String
      Return Read(strPath, {"ribbonSettings"}, strKey)
   End Function

   ''' <summary>The current user's setting; with a default given, it is written where the key is missing.</summary>
   Public Shared Function IniXmlConfigUser(ByVal strKey As String, Optional ByVal strDefault As String = Nothing) As String
      If strDefault Is Nothing Then Return Read(_iniPath, UserSection, strKey)
      Return SetDefault(_iniPath, UserSection, strKey, strDefault, "")
   End Function
   Public Shared Sub SaveXmlConfigUser(ByVal strKey As String, ByVal strValue As String)
      Write(_iniPath, UserSection, strKey, strValue, "")
   End Sub

   Private Shared Function UserSection() As String()
      Return {"userSettings", "user|" & Environment.UserName}
   End Function

   ''' <summary>The section element below the root; "name|value" steps select by the name attribute.</summary>
   Private Shared Function Section(xd As XDocument, steps() As String, create As Boolean) As XElement
      Dim el = xd.Root
      For Each s In steps
         Dim parts = s.Split("|"c)
         Dim nxt = el.Elements(parts(0)).FirstOrDefault(Function(x) parts.Length = 1 OrElse CStr(x.Attribute("name")) = parts(1))
         If nxt Is Nothing Then
            If Not create Then Return Nothing
            nxt = New XElement(parts(0))
            If parts.Length > 1 Then nxt.SetAttributeValue("name", parts(1))
            el.Add(nxt)
         End If
         el = nxt
      Next
      Return el
   End Function

   Private Shared Function Entry(sec As XElement, strKey As String) As XElement
      If sec Is Nothing Then Return Nothing
      Return sec.Elements("add").FirstOrDefault(Function(x) CStr(x.Attribute("key")) = strKey)
   End Function

   ''' <summary>The key's entry in the file (which becomes the current one); Nothing where the file or the key is missing.</summary>
   Private Shared Function Find(strPath As String, steps() As String, strKey As String) As XElement
      _iniPath = strPath
      If Not File.Exists(strPath) Then Return Nothing
      Return Entry(Section(XDocument.Load(strPath), steps, False), strKey)
   End Function

   Private Shared Function Read(strPath As String, steps() As String, strKey As String) As String
      Dim e = Find(strPath, steps, strKey)
      Return If(e Is Nothing, "", CStr(e.Attribute("value")))
   End Function

   Private Shared Function SetDefault(strPath As String, steps() As String, strKey As String, strDefault As String, strComment As String) As String
      Dim e = Find(strPath, steps, strKey)
      If e IsNot Nothing Then Return CStr(e.Attribute("value"))
      Write(strPath, steps, strKey, strDefault, strComment)
      Return strDefault
   End Function

   Private Shared Sub Write(strPath As String, steps() As String, strKey As String, strValue As String, strComment As String)
      IniXmlConfigOpen(strPath)
      Dim xd = XDocument.Load(strPath)
      Dim sec = Section(xd, steps, True)
      Dim e = Entry(sec, strKey)
      If e Is Nothing Then
         If strComment <> "" Then sec.Add(New XComment(" " & strKey & ": " & strComment & " "))
         e = New XElement("add", New XAttribute("key", strKey))
         sec.Add(e)
      End If
      e.SetAttributeValue("value", If(strValue, ""))
      xd.Save(strPath)
   End Sub

   ''' <summary>Starts an exchange document (head with program, table, action, sender, receiver) and saves it.</summary>
   Public Shared Sub CreateXMLHead(ByRef xd As XDocument, ByVal strPath As String, ByVal strProgram As String, ByVal strTable As String, ByVal strAction As String, ByVal strSender As String, ByVal strReceiver As String)
      xd = New XDocument(New XElement("DATA_EXCHANGE",
                New XElement("HEAD",
                   New XElement("PROGRAM", strProgram), New XElement("TABLE", strTable), New XElement("ACTION", strAction),
                   New XElement("SENDER", strSender), New XElement("RECEIVER", strReceiver),
                   New XElement("MACHINE_NAME", Environment.MachineName), New XElement("CREATED", DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss"))),
                New XElement("DATA")))
      xd.Save(strPath)
   End Sub

   ''' <summary>Adds the licence request (key, company, street, postcode, town, company key) to the document and saves it.</summary>
   Public Shared Sub CreateXMLLizenz_KEY(ByRef xd As XDocument, ByVal strPath As String, ByVal strProgram As String, ByVal strKey As String, ByVal strFirma As String, ByVal strStrasse As String, ByVal strPLZ As String, ByVal strOrt As String, ByVal strKeyFirma As String)
      xd.Root.Element("DATA").Add(New XElement("LIZENZ_KEY",
                New XElement("PROGRAM", strProgram), New XElement("KEY", strKey), New XElement("FIRMA", strFirma), New XElement("STRASSE", strStrasse),
                New XElement("PLZ", strPLZ), New XElement("ORT", strOrt), New XElement("KEY_FIRMA", strKeyFirma)))
      xd.Save(strPath)
   End Sub
End Class
