Imports System.Collections.Generic
Imports System.Linq
Imports System.Xml
Imports System.Xml.Linq
Imports System.Xml.Serialization

Public Module XMLHelper
	''' <summary>
	''' Deserializes an XML document into an object.
	''' </summary>
	''' <typeparam name="T">The type of object the XML represents.</typeparam>
	''' <param name="doc">The XML document.</param>
	Public Function Deserialize(Of T)(ByVal doc As XDocument) As T
		Dim serializer As New XmlSerializer(GetType(T))
		Using reader = doc.Root.CreateReader()
			Return CType(serializer.Deserialize(reader), T)
		End Using
	End Function

	''' <summary>
	''' Serializes an object into an XML document.
	''' </summary>
	''' <typeparam name="T">The type of object to serialize.</typeparam>
	''' <param name="value">The object to serialize.</param>
	Public Function Serialize(Of T)(ByVal value As T) As XDocument
		' Create an XmlSerializer
		Dim serializer As New XmlSerializer(GetType(T))

		' Create an XDocument
		Dim doc As New XDocument()

		' Create the XML namespace manager and add an empty namespace
		Dim ns As New XmlSerializerNamespaces()
		ns.Add("", "")

		' Create an XmlWriter and serialize the object
		Using writer = doc.CreateWriter()
			serializer.Serialize(writer, value, ns)
		End Using

		' Return the serialized document
		Return doc
	End Function


	' Returns the child elements of 'source' with that name: same namespace, local name compared case-insensitive
	Public Function ElementsCaseInsensitive(ByVal source As XContainer, ByVal name As XName) As IEnumerable(Of XElement)
		Return From x In source.Elements
			   Where x.Name.Namespace = name.Namespace _
					 AndAlso x.Name.LocalName.Equals(name.LocalName, StringComparison.OrdinalIgnoreCase)
	End Function

End Module
