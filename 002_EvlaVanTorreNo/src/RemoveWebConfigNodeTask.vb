Imports System.Xml

Public Class RemoveWebConfigNodeTask
	Inherits baseInstallTask

#Region " PRIVATE MEMBERS "
	Protected m_ConfigPath As String
	Protected m_NodesToRemove As New List(Of String)
#End Region
#Region "Constructors"

#End Region
#Region "Properties"
	Public Property ConfigPath() As String
		Get
			Return m_ConfigPath
		End Get
		Set(value As String)
			m_ConfigPath = value
		End Set
	End Property
#End Region
#Region "Methods"
	Public Overridable Sub RemoveNode(NodeName As String)
		m_NodesToRemove.Add(NodeName)
	End Sub
	''' <summary>
	''' Any failure, including an unreadable file or a bad XPath, ends the task without error.
	''' Removals made before the failure are not saved, since saving comes after the loop.
	''' </summary>
	Public Overrides Sub ExecuteTask()
		Try
			Dim xmlDoc As New XmlDocument()
			xmlDoc.Load(m_ConfigPath)

			'-get the nodes to remove
			For Each sNode As String In m_NodesToRemove
				' Only the first match of each XPath is removed.
				Dim oNode As XmlNode = xmlDoc.SelectSingleNode(sNode)

				'-remove the node specified
				If oNode IsNot Nothing Then
					oNode.ParentNode.RemoveChild(oNode)
				End If
			Next

			'-save the amended file
			xmlDoc.Save(m_ConfigPath)

		Catch ex As Exception
			'-node may not be there or file may not be xml
		End Try
	End Sub
#End Region
End Class
