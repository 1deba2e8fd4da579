Imports System.Xml.XPath
Imports System.Xml

''' <summary>
''' Generic import parser
''' </summary>
''' <remarks></remarks>
Public Class CCCXMLImportParser
  Inherits CCCbaseImportParser

  Protected ReadOnly Property ImportController() As CCCXMLImportController
    Get
      ' Throws InvalidCastException if the parser is used with a controller that is not a
      ' CCCXMLImportController.
      Return DirectCast(MyBase.ImportController, CCCXMLImportController)
    End Get
  End Property
  ''' <summary>
  ''' Access the import controllers namespace manager
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Protected ReadOnly Property NamespaceManager() As XmlNamespaceManager
    Get
      ' Shared with the controller, so field paths resolve the same prefixes as record paths.
      Return ImportController.NamespaceManager
    End Get
  End Property

  Public Function GetLineTextForRow(ByVal iterator As XPathNodeIterator) As String
    'Limit the length to 1000 characters
    If Len(iterator.Current.OuterXml) > 1000 Then
      ' Only the first 1000 characters are kept as line text; the stored values come from the
      ' node, not from this text.
      Return Left(iterator.Current.OuterXml, 1000)
    Else
      Return iterator.Current.OuterXml
    End If
  End Function

  Public Overridable Function ParseLineTextIntoDataTable(ByVal iterator As XPathNodeIterator, ByVal rowNumber As Integer, ByVal UniqueFileID As System.Guid) As FENSALIXBrokenRulesList
    FENSALIXCheck.CheckCondition(m_Initialised, "Initialise must have been run successfully before calling this method")
    FENSALIXCheck.CheckCondition(m_data IsNot Nothing, "DataTable to import data into is Nothing (Initialise method may not have been run)")

    'First Parse the line into strings.  This allows any errors about incorrectly named source columns to be dealt with...
    Dim rules As New FENSALIXBrokenRulesList
    ' A row is stored only if no rule was added for any field. One missing required value or bad
    ' field definition drops the whole record, and the rules go back to the controller's error
    ' list.
    Dim newRow() As Object = ParseLineTextIntoSeparateStrings(iterator, rowNumber, rules)

    '----------
    'Rules will only be valid if all the field definitions relate to a column on the data table
    'Ensure that we only validate the data being passed in beyond this point, if all the field definitions are valid!!!!

    If rules.IsAllValid Then
      'Get the original line's text
      Dim lineText As String = GetLineTextForRow(iterator)
      'store the new row in the data table
      StoreRow(newRow, rules, UniqueFileID, rowNumber, lineText)
    End If

    Return rules
  End Function

  Protected Overridable Function ParseLineTextIntoSeparateStrings(ByVal iterator As XPathNodeIterator, ByVal rowNumber As Integer, ByVal rules As FENSALIXBrokenRulesList) As Object()
    'Initialise the array to return
    Dim values(m_FieldDefinitionRows.Length - 1) As Object

    ' values(i) always lines up with m_FieldDefinitionRows(i), holding Nothing for fields whose
    ' lookup failed.
    For i As Integer = 0 To m_FieldDefinitionRows.Length - 1
      'Set up pointers to make the code easier to read!
      Dim rowField As FENSALIX_FileImportDefinition_FieldRow = m_FieldDefinitionRows(i)
      ' With no element path but an attribute, '.' reads the attribute from the record node. A
      ' whitespace-only path is not replaced and adds the missing-source rule, even when an
      ' attribute is set.
      Dim XmlXpathForValueElement As String = rowField.XmlXpathForValueElement
      Dim XmlValueAttribute As String = rowField.XmlValueAttribute
      Dim DataSourceColumnName As String = rowField.DataSourceColumnName
      ' An unset flag counts as not required.
      Dim IsRequiredField As Boolean = rowField.IsRequiredField.GetValueOrDefault

      'Check that there is a xpath value element specified (else use the value attribute provided)
      If Len(XmlXpathForValueElement) = 0 AndAlso Len(XmlValueAttribute) > 0 Then
        'If we don't have a element, but just an attribute in the current element, then specify this as ".", to mean the current element.
        'This saves the user from just repeating the element's name (which is all that adds '.' would achieve)
        XmlXpathForValueElement = "."
      ElseIf Len(Trim(XmlXpathForValueElement)) = 0 Then
        'No element from the source, and no attribute
        rules.Add("No XML source element or attribute specified in the field list", EnforcementLevel.StrictEnforcement)
      End If

      'Check that there is a destination column specified!
      If Len(Trim(DataSourceColumnName)) = 0 Then
        ' The lookup still runs for this field, but this rule stops the row being stored.
        rules.Add("No destination column specified in the field list", EnforcementLevel.StrictEnforcement)
      End If


      'Initialise value to nothing
      Dim value As Object = Nothing
      ' Any exception from the lookup, such as an invalid XPath, becomes the 'does not exist'
      ' rule below and leaves the value Nothing. Only cancellation escapes.
      Try
        'Get the value from the iterator, optionally using the helperdata and row field if one was provided
        value = GetValueFromIterator(iterator, XmlXpathForValueElement, XmlValueAttribute, rowField)

        '-----------------
        '******************
        '!!!!!!!!!!!!!!!!!!
        'N.B Checking for a missing invalid value is not done down in the utility level, to avoid unintended side effects for some
        'factory sub classes, which may already check for these conditions themselves (and not invoke the default behaviour)!

        'Now check for an invalid value, and required field (else this check is redundant)
        If IsRequiredField AndAlso FENSALIXBlankLibrary.IsBlank(value) Then
          ' The message names the attribute only when one was configured.
          If Len(XmlValueAttribute) = 0 Then
            rules.Add(String.Format("The value for element '{0}' does not exist", XmlXpathForValueElement), EnforcementLevel.StrictEnforcement)
          Else
            rules.Add(String.Format("The value for attribute '{1}' of element '{0}' does not exist", XmlXpathForValueElement, XmlValueAttribute), EnforcementLevel.StrictEnforcement)
          End If
        End If

      Catch ex As Exception
        rules.Add(String.Format("The Database Source Column '{0}' does not exist", XmlXpathForValueElement), EnforcementLevel.StrictEnforcement)
        'Rethrow if this is caused by the import being cancelled (to ensure that this isn't swallowed by any error handling...)
        FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
      End Try

      'Store the value in the array
      values(i) = value
    Next i

    Return values
  End Function

  ''' <summary>
  ''' Gets the value for the specified element/attribute from the iterator
  ''' </summary>
  ''' <param name="XmlXpathForValueElement"></param>
  ''' <param name="XmlValueAttribute"></param>
  ''' <param name="rowField"></param>
  ''' <returns></returns>
  ''' <remarks>If the element cannot be found, then Nothing is returned.  Where the element exists, a DBNull value is returned if it contains no data</remarks>
  Protected Overridable Function GetValueFromIterator(ByVal iterator As XPathNodeIterator, ByVal XmlXpathForValueElement As String, ByVal XmlValueAttribute As String, ByVal rowField As FENSALIX_FileImportDefinition_FieldRow) As Object
    'Get a list of the values from the file
    'Note, this list is actually now only used if
    '  1) The Xpath gives more than 1 value (only up until Cccv17)
    '  2) The Xpath is incorrect - and the routine scans upwards for a matching element with data (data that is not just blank, whitespace etc)
    Dim values As List(Of Object) = GetListOfValues(iterator, XmlXpathForValueElement, XmlValueAttribute, rowField)
    'Get a single value from the list (by default, the first one, which usually if we have a Xml file, should be the only value...)
    'This routine is also overridden in factory to change the decision made regarding what value to use from the list (which can use the helperdata if required)
    Return GetValueFromList(values, XmlXpathForValueElement, rowField)
  End Function

  Protected Overridable Function GetListOfValues(ByVal iterator As XPathNodeIterator, ByVal XmlXpathForValueElement As String, ByVal XmlValueAttribute As String, ByVal rowField As FENSALIX_FileImportDefinition_FieldRow) As List(Of Object)
    Dim value As Object = Nothing
    Dim values As New List(Of Object)

    'If the incoming xpath expression is invalid, and just the element name, then make sure that this gets combined with the current context
    '!!!!  - DO NOT CHANGE ORDER OF PERFORMING THIS CODE (below) - OTHERWISE ERRORS MIGHT NOT BE PICKED UP!!! 
    '*****************************************************
    'First of all, try and check the Xpath relative to the current context node (without changing the xpath string)...
    Dim ElementNodeIterator As XPathNodeIterator = iterator.Current.SelectDescendants(XmlXpathForValueElement, "", True)
    ' The lookup order decides which value wins. It tries the context node and its descendants
    ' by local name, then its ancestors by name, and only then the name as an XPath. A matching
    ' descendant is used even when its value is blank, so an ancestor's value is then never
    ' reached. The first two steps compare a plain local name with an empty namespace, so a path
    ' or prefixed name can only match in the third.
    If ElementNodeIterator IsNot Nothing AndAlso ElementNodeIterator.MoveNext Then
      value = GetNextValue(ElementNodeIterator, XmlValueAttribute, rowField)
    Else
      'If that failed, then let's see if we can find a value for the element in the context node (or one of it's ancestor's)...
      'This is so that we can get values provided at a higher (cell/line/attachment etc) level in the import, 
      ' *if* we cant find a more appropriate value lower down the structure (e.g. attached to the current row)
      'to be written to the new Dataset
      '- So for example, folders/cells etc could place data on the Dataset every time they are checked, if the data is more appropriate to the 
      '  contained file or even row!
      ElementNodeIterator = iterator.Current.SelectAncestors(XmlXpathForValueElement, "", True)
      If ElementNodeIterator IsNot Nothing AndAlso ElementNodeIterator.MoveNext Then
        'We've found a parent item with some data
        value = GetNextValue(ElementNodeIterator, XmlValueAttribute, rowField)
      Else
        'Neither...
        '^^^^
        '******************************************************
        '' So, none of the other import parsers can find data for this value (at a higher level) 
        'so now, go and see if we can find a match at a lower level...
        'This Xpath might involve a lot of searching...
        XmlXpathForValueElement = CCCXMLImportController.PrepareXPathExpression(XmlXpathForValueElement)

        'Note: the Xpath automatically searches all descendant nodes from the current node (at levels below this one)
        '  - return the first one that is valid (possibly by checking for non blank content also...)
        ElementNodeIterator = iterator.Current.Select(XmlXpathForValueElement, NamespaceManager)
        ' A path starting with '//' is absolute, so this search covers the whole fragment
        ' document, not only the nodes under the current record.
        If ElementNodeIterator IsNot Nothing AndAlso ElementNodeIterator.MoveNext Then
          'We found this deeper-in-the-structure item as we scanned for things that match our Xpath Value Element!
          value = GetNextValue(ElementNodeIterator, XmlValueAttribute, rowField)
        End If
      End If
    End If

    '--If we found something yield it as our first value for the value in our field list
    If value IsNot Nothing Then
      ' XPathNavigator.GetAttribute returns an empty string, not Nothing, for a missing
      ' attribute, and Value is never Nothing. With the base GetNextValue every match therefore
      ' adds an entry; the Nothing checks matter only for overrides.
      values.Add(value)
    End If

    ' To avoid 'breaking' the situation for users where the import definition returns more than one value so need the user to confirm which value we want, 
    ' we won't optimise this and instead check for further returned values from the Xpath.
    '   - if one is found
    ' These are added to the list of values.
    While ElementNodeIterator IsNot Nothing AndAlso ElementNodeIterator.MoveNext
      'The Xpath returned more than one value!
      value = GetNextValue(ElementNodeIterator, XmlValueAttribute, rowField)
      ' This continues whichever iterator last matched, so any extra values come from the same
      ' lookup step as the first one.
      If value IsNot Nothing Then
        values.Add(value)
      End If
    End While


    Return values
  End Function

  Protected Overridable Function GetNextValue(ByVal Navigator As XPathNodeIterator, ByVal XmlValueAttribute As String, ByVal rowField As FENSALIX_FileImportDefinition_FieldRow) As Object
    Dim value As Object
    ' The attribute is looked up with an empty namespace URI, so a namespaced attribute reads as
    ' empty. Without an attribute, an element's Value is the concatenated text of all its
    ' descendants.
    If Len(XmlValueAttribute) > 0 Then
      'If an attribute was specified, then return the attribute's value
      value = Navigator.Current.GetAttribute(XmlValueAttribute, "")
    Else
      'Otherwise just return the element's value
      value = Navigator.Current.Value
    End If
    Return value
  End Function

  ''' <summary>
  ''' Gets the value to import from the provided list 
  ''' </summary>
  ''' <param name="values">The list of values that was received</param>
  ''' <param name="XmlXpathForValueElement"> The inital XPath passed in </param>
  ''' <param name="rowField"></param>
  ''' <returns></returns>
  ''' <remarks>
  ''' For normal Xml imports, simply return the first item in the list.
  ''' Irregular imports may choose to return a different value
  ''' </remarks>
  Protected Overridable Function GetValueFromList(ByVal values As List(Of Object), ByVal XmlXpathForValueElement As String, ByVal rowField As FENSALIX_FileImportDefinition_FieldRow) As Object
    If (values IsNot Nothing) AndAlso (values.Count > 0) Then
      ' The first value wins. Nothing means no lookup step matched, which a required field
      ' reports as missing.
      Return values.Item(0)
    End If
    Return Nothing
  End Function

End Class
