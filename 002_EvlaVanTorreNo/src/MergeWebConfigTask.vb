Imports System.Xml.XPath
Imports System.Xml.Linq
Imports System.Runtime.CompilerServices
Imports System.IO

''' <summary>
''' The template becomes the new config. For each listed XPath, the existing file's element replaces
''' or joins the template's; the result then overwrites the existing file and the template is
''' deleted.
''' </summary>
Public Class MergeWebConfigTask
	Inherits baseInstallTask

#Region " PRIVATE MEMBERS "
	Protected m_TemplateFilePath As String	'Contains app settings TO BE added to existing web config
	Protected m_ExistingFilePath As String	'Contains existing app settings (ie from inst config)
	Protected m_NodesToMerge As New List(Of String)
#End Region
#Region "Constructors"

#End Region
#Region "Properties"
	Public Property TemplateFile() As String
		Get
			Return m_TemplateFilePath
		End Get
		Set(value As String)
			m_TemplateFilePath = value
		End Set
	End Property
	Public Property ExistingFile() As String
		Get
			Return m_ExistingFilePath
		End Get
		Set(value As String)
			m_ExistingFilePath = value
		End Set
	End Property
#End Region
#Region "Methods"
	Public Overridable Sub Merge(NodeName As String)
		m_NodesToMerge.Add(NodeName)
	End Sub
	Public Overrides Sub ExecuteTask()
		'Validate Args
		If String.IsNullOrWhiteSpace(m_TemplateFilePath) OrElse Not IO.File.Exists(m_TemplateFilePath) Then Throw New TorbeRel.VallaDor.FENSALIXTechnicalException(String.Format("Could not locate template web config file: {0}", m_TemplateFilePath))
		If String.IsNullOrWhiteSpace(m_ExistingFilePath) OrElse Not IO.File.Exists(m_ExistingFilePath) Then Throw New TorbeRel.VallaDor.FENSALIXTechnicalException(String.Format("Could not locate existing web config file: {0}", m_ExistingFilePath))

		Dim XmlDocument_Template As XDocument = XDocument.Load(m_TemplateFilePath)
		Dim XmlDocument_Existing As XDocument = XDocument.Load(m_ExistingFilePath)

		For Each sNodeName As String In m_NodesToMerge
			Dim TemplateElement As XElement = XmlDocument_Template.XPathSelectElement(sNodeName)
			Dim ExistingElement As XElement = XmlDocument_Existing.XPathSelectElement(sNodeName)

			' Nodes absent from the existing file stay as the template has them.
			If ExistingElement IsNot Nothing Then
				If TemplateElement IsNot Nothing Then
					UpdateNodeIfExists(TemplateElement, ExistingElement)
				Else
					'Add the node to the parent node (pre-requisite that the parent exists in the Template)
					Dim ParentNodePath As String = sNodeName.Substring(0, sNodeName.LastIndexOf("/"))
					' The parent path is the XPath up to its last slash, e.g.
					' configuration/appSettings/add gives configuration/appSettings. Each path
					' must contain a slash for Substring to succeed.
					AddNodeIfNotExists(XmlDocument_Template, ParentNodePath, ExistingElement)
				End If
			End If
		Next

		' Saving comes before deleting the template, so a failed save leaves both files in place.
		XmlDocument_Template.Save(m_ExistingFilePath)

		'Dispose the template file
		IO.File.Delete(m_TemplateFilePath)
	End Sub

	Protected Overridable Sub AddNodeIfNotExists(ByRef xmlDoc As XDocument, ParentNodePath As String, NodeToAdd As XElement)
		Try
			Dim ParentNode As XElement = xmlDoc.XPathSelectElement(ParentNodePath)	'Get the parent node to see if we can add to it
			' Skipped if the parent is missing or already has a child of the same name; any
			' exception leaves the document unchanged.
			If ParentNode IsNot Nothing AndAlso Not ParentNode.Elements.Any(Function(s) s.Name = NodeToAdd.Name) Then
				ParentNode.Add(NodeToAdd)
			End If
		Catch ex As Exception

		End Try
	End Sub
	''' <summary>
	''' The existing element takes the template element's place, but it is appended at the end of
	''' the parent rather than kept in the same position.
	''' </summary>
	Protected Overridable Sub UpdateNodeIfExists(ByRef NodeToUpdate As XElement, NodeToUpdateFrom As XElement)
		Try
			If NodeToUpdate IsNot Nothing Then
				Dim TemplateElementParent As XElement = NodeToUpdate.Parent
				NodeToUpdate.Remove()					'Remove the template element from the template configerator (or most recent snapshot of tempalte!)
				TemplateElementParent.Add(NodeToUpdateFrom)	'Add the existing version of the element
			End If
		Catch ex As Exception

		End Try
	End Sub
#End Region
End Class
