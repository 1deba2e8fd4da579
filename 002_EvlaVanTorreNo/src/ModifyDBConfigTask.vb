Option Explicit On
Option Strict On

Imports System.Xml

''' <summary>
''' Adds, deletes or changes one key in the first appSettings element of an XML file, saving only
''' when something changed.
''' </summary>
Public Class ModifyDBConfigTask
	Inherits baseInstallTask

#Region " PRIVATE MEMBERS "
	
#End Region

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' The file to modify
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Property FileName() As String

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Action i.e. add a new key value pair 
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Property Action() As String

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Key to add, modify, or delete
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Property Key() As String

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Value to assign key, if action is delete then the value should be left as an empty string
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Property Value() As String

	Public Overrides Sub ExecuteTask()
		' A null or empty FileName makes the task do nothing. Action is matched
		' case-insensitively; any other value loads the file and changes nothing.
		If (Me.FileName IsNot Nothing) AndAlso (Me.FileName.Length > 0) Then
			' Load the xml file 
			Dim xmlDoc As New XmlDocument()
			xmlDoc.Load(Me.FileName)

			Select Case Me.Action.ToLower
				Case "Add".ToLower()
					'-- add new key value pair
					AddNewKeyValues(xmlDoc)
				Case "Delete".ToLower()
					'-- delete key value pair
					DeleteKeyValues(xmlDoc)
				Case "Modify".ToLower()
					'-- change the value of existing key
					ReplaceKeyValues(xmlDoc)
			End Select
		End If
	End Sub

	Protected Overridable Sub ReplaceKeyValues(xmlDoc As XmlDocument)
		' //appSettings finds the first appSettings anywhere in the document. Only its direct
		' child elements named add, in any case, are considered, and keys match ignoring case.
		Dim appSettingsNode As XmlNode = xmlDoc.SelectSingleNode("//appSettings")
		For Each currentNode As XmlNode In appSettingsNode.ChildNodes
			' The exact type check skips comments and whitespace among the children.
			If currentNode.[GetType]().Equals(GetType(XmlElement)) Then
				Dim currentElement As XmlElement = TryCast(currentNode, XmlElement)
				' Only the first matching key changes. When no key matches, the file is not saved.
				If currentElement.Name.Equals("Add", StringComparison.OrdinalIgnoreCase) AndAlso currentElement.GetAttribute("key").Equals(Me.Key, StringComparison.OrdinalIgnoreCase) Then
					' change the value
					currentElement.Attributes("value").Value = Me.Value
					' save current document
					xmlDoc.Save(Me.FileName)
					Exit For
				End If
			End If
		Next
	End Sub

	Protected Overridable Sub AddNewKeyValues(xmlDoc As XmlDocument)

		Dim appSettingsNode As XmlNode = xmlDoc.SelectSingleNode("//appSettings")
		Dim canAddKey As Boolean = True
		For Each currentNode As XmlNode In appSettingsNode.ChildNodes
			If currentNode.[GetType]().Equals(GetType(XmlElement)) Then
				Dim currentElement As XmlElement = TryCast(currentNode, XmlElement)
				' A key already present, in any case, blocks the add, so repeating the task does
				' not create duplicates.
				If currentElement.Name.Equals("Add", StringComparison.OrdinalIgnoreCase) AndAlso currentElement.GetAttribute("key").Equals(Me.Key, StringComparison.OrdinalIgnoreCase) Then
					'-- key exists, cannot add
					canAddKey = False
					Exit For
				End If
			End If
		Next
		If canAddKey Then
			' create new elements & attributes 
			Dim newNode As XmlElement = xmlDoc.CreateElement("Add")
			Dim keyAttr As XmlAttribute = xmlDoc.CreateAttribute("key")
			Dim valueAttr As XmlAttribute = xmlDoc.CreateAttribute("value")
			keyAttr.Value = Me.Key
			valueAttr.Value = Me.Value
			' insert attributes 
			newNode.SetAttribute(keyAttr.Name, keyAttr.Value)
			newNode.SetAttribute(valueAttr.Name, valueAttr.Value)
			' The new key goes last among the appSettings children.
			appSettingsNode.AppendChild(newNode)
			' save current document
			xmlDoc.Save(Me.FileName)
		End If
	End Sub

	Protected Overridable Sub DeleteKeyValues(xmlDoc As XmlDocument)

		Dim appSettingsNode As XmlNode = xmlDoc.SelectSingleNode("//appSettings")
		Dim keyToBeRemoved As XmlNode = Nothing
		For Each currentNode As XmlNode In appSettingsNode.ChildNodes
			If currentNode.[GetType]().Equals(GetType(XmlElement)) Then
				Dim currentElement As XmlElement = TryCast(currentNode, XmlElement)
				If currentElement.Name.Equals("Add", StringComparison.OrdinalIgnoreCase) AndAlso currentElement.GetAttribute("key").Equals(Me.Key, StringComparison.OrdinalIgnoreCase) Then
					keyToBeRemoved = currentNode
					' Only the first match is removed; later entries with the same key stay.
					Exit For
				End If
			End If
		Next
		If keyToBeRemoved IsNot Nothing Then
			' remove key
			keyToBeRemoved.ParentNode.RemoveChild(keyToBeRemoved)
			' save current document
			xmlDoc.Save(Me.FileName)
		End If
	End Sub


End Class
