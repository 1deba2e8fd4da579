#Region " Custom Code "
Imports System.Xml.Serialization
Imports Newtonsoft.Json

Public Class CCC_Report_TemplateDataTable
    Inherits baseCCC_Report_TemplateDataTable

#Region " Designer-generated code "
    'NOTE: I've found that the designer often loses a ByVals on the protected constructor below
    '    for some reason, this often causes an error on the NewTypedRow function. Very important
    '    that it is here for typed functions to work
    <Obsolete("Use CCCObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub
#End Region
    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

#Region " Find Template "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Just a helper to encapsulate how to load a template
    ''' </summary>
    ''' ----------------------------------------------------------------------------- 
    Public Shared Function FindRowForTemplateID(ByVal TemplateID As Integer) As CCC_Report_TemplateRow
        Dim dtTemplate As CCC_Report_TemplateDataTable = CCCObjectFactory.CreateObject(Of CCC_Report_TemplateDataTable)
        Dim dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(dtTemplate)
        dv.Columns.AddAllColumns()
        dv.Filters.SetColumnFilter(dtTemplate.ReportTemplateIDColumn, TemplateID, FilterOperator.OperatorEquals)
        dtTemplate.TableAdapter.Load(dtTemplate, dv)
        ' Both zero matches and more than one match return Nothing.
        If dtTemplate.Count = 1 Then
            Return dtTemplate(0)
        Else
            Return Nothing
        End If
    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Just a helper to encapsulate how to load a template by name. Note it will
    ''' return the template html text in the database with RowExists = false to indicate
    ''' the caller will need to insert the row if they want it. We cache the template
    ''' text in memory once loaded for speed sakes.
    ''' </summary>
    ''' <param name="TemplateName">Case sensitive Name of template to find</param>
    ''' <param name="UserProps">userProps to send Not Nothing if you want to get template from database
    ''' For Stored procedures called from KioskModule, we had to pass nothing due to speed issue. So
    ''' we will rely on latest from database to make sure Kiosk has it.
    ''' </param>
    ''' <returns>Had to make a copy so has the correct rowstate to allow insert</returns>
    ''' ----------------------------------------------------------------------------- 
    Private Shared m_PortraitA4TemplateText As String
    ''' <summary>
    ''' Both shared texts stay empty until a database load by one of the two system names fills
    ''' them. After that they are reused for the life of the process and never reloaded.
    ''' </summary>
    Private Shared m_LandscapeA4TemplateText As String
    Public Shared Function FindRowForTemplateName(ByVal TemplateName As String, Optional ByVal UserProps As CCCUserProps = Nothing) As CCC_Report_TemplateRow
        Dim RetTemplate As CCC_Report_TemplateRow
        ' Nothing and "" both return Nothing without touching the database.
        If Len(TemplateName) = 0 Then
            Return Nothing
        End If
        Dim RowTemplate As CCC_Report_TemplateRow = Nothing
        ' The aliases are compared ignoring case, so "STDA4PORTRAITTEMPLATE" becomes "Portrait
        ' A4 (System)".
        If String.Equals(TemplateName, "StdA4PortraitTemplate", StringComparison.OrdinalIgnoreCase) Then
            TemplateName = "Portrait A4 (System)"
        ElseIf String.Equals(TemplateName, "StdA4LandscapeTemplate", StringComparison.OrdinalIgnoreCase) Then
            TemplateName = "Landscape A4 (System)"
        Else
            ' otherwise the name given to us is the template name we should look for
        End If
        ' A caller spelling such as "portrait a4 (system)" also matches here and keeps its own
        ' casing as the row's TemplateName.
        If String.Equals(TemplateName, "Portrait A4 (System)", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(TemplateName, "Landscape A4 (System)", StringComparison.OrdinalIgnoreCase) Then
            ' we support some special hardcoded template names that are always built in in the database
            ' we did this to avoid having to restore templates coming from the master database
            Dim txt As String
            If String.Equals(TemplateName, "Portrait A4 (System)", StringComparison.OrdinalIgnoreCase) Then
                txt = m_PortraitA4TemplateText
            Else
                txt = m_LandscapeA4TemplateText
            End If
            ' With no cached text yet, this falls through to the database load below, which
            ' fills the cache.
            If Len(txt) > 0 Then
                Dim dt As CCC_Report_TemplateDataTable = CCCObjectFactory.CreateObject(Of CCC_Report_TemplateDataTable)()
                dt.UserProps = UserProps
                ' ReportTemplateID is left to the column's auto-increment, which has seed -1
                ' and step -1.
                Dim row As CCC_Report_TemplateRow = dt.NewRowWithoutDefaults
                dt.m_blnIsLoadingData = True
                row.TemplateRDL = txt
                row.TemplateName = TemplateName
                row.DefaultFontName = "Tahoma"
                row.DefaultFontSize = 8
                row.IsFixed = True
                row.IsCAF = True
                dt.Rows.Add(row)
                ' AcceptChanges clears the load changes and SetAdded then marks the row as a
                ' pending insert, so the caller can insert it to get a stored ID.
                dt.AcceptChanges()
                row.SetAdded()
                RowTemplate = row
            End If
        End If
        If RowTemplate Is Nothing Then
            Dim dtTemplate As CCC_Report_TemplateDataTable = CCCObjectFactory.CreateObject(Of CCC_Report_TemplateDataTable)()
            dtTemplate.UserProps = UserProps
            Dim dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(dtTemplate)
            dv.Columns.AddAllColumns()
            dv.Filters.SetColumnFilter(dtTemplate.TemplateNameColumn, TemplateName)
            dtTemplate.TableAdapter.Load(dtTemplate, dv)
            ' If several rows share the name, the first one loaded is used.
            RowTemplate = dtTemplate.Select.FirstOrDefault
            If RowTemplate IsNot Nothing Then
                ' make sure we hold onto the text in the shared variables
                If String.Equals(TemplateName, "Portrait A4 (System)", StringComparison.OrdinalIgnoreCase) Then
                    m_PortraitA4TemplateText = RowTemplate.TemplateRDL
                ElseIf String.Equals(TemplateName, "Landscape A4 (System)", StringComparison.OrdinalIgnoreCase) Then
                    m_LandscapeA4TemplateText = RowTemplate.TemplateRDL
                End If
                RetTemplate = RowTemplate
            Else
                RetTemplate = Nothing
            End If
        Else
            RetTemplate = RowTemplate
        End If
        Return RetTemplate
    End Function

#End Region

#Region " TemplateExists "

    ''' <summary>
    ''' Returns True when at least one row matches TemplateName. A fresh table is loaded on
    ''' every call.
    ''' </summary>
    Public Shared Function DoesTemplateExist(ByVal TemplateName As String, ByVal UserProps As CCCUserProps) As Boolean
        Dim dt As CCC_Report_TemplateDataTable = CCCObjectFactory.CreateObject(Of CCC_Report_TemplateDataTable)()
        dt.UserProps = UserProps
        Dim dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(dt)
        dv.Columns.AddAllColumns()
        dv.Filters.AddRow(LogicAndOr.And, dt.TemplateNameColumn, FilterOperator.OperatorEquals, TemplateName)
        dt.TableAdapter.Load(dt, dv)
        Return dt.Count <> 0
    End Function

#End Region

#Region " Custom Validate Row "

    Public Overrides Sub CustomValidateRow(ByVal Row As CCC_Report_TemplateRow)
        MyBase.CustomValidateRow(Row)

        ' do not allow these names to be used for a template name
        If Row.TemplateName.ToLower.Trim = "portrait a4 (system) template" OrElse
                Row.TemplateName.ToLower.Trim = "landscape a4 (system) template" Then
            ' The name is lowercased and trimmed first, so "  Portrait A4 (System) Template "
            ' is rejected too. Only the forms ending in "template" are reserved, so "Portrait
            ' A4 (System)" on its own passes this check. The broken rule is Critical.
            Dim msg As New Text.StringBuilder
            msg.AppendLine("The following template names are reserved and cannot be used:")
            msg.AppendLine("- Portrait A4 (System) Template")
            msg.AppendLine("- Landscape A4 (System) Template")
            Row.BrokenRules.Add(msg.ToString, EnforcementLevel.StrictEnforcement)
        End If
    End Sub

#End Region

#Region " CustomDefaultValues "

    ''' <summary>
    ''' New rows start as not fixed and not CAF. The built-in rows made by
    ''' FindRowForTemplateName set both to True.
    ''' </summary>
    Public Overrides Sub CustomDefaultValues(ByVal Row As CCC_Report_TemplateRow)
        Row.IsFixed = False ' can be changed to true by SysAdministrator during update process
        Row.IsCAF = False ' can be changed to true by SysAdministrator
    End Sub

#End Region

#Region " CCM - No Code "
    Public Overrides Sub SetLinkedColumns(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded() As CCCDataColumn, ByVal LinkedColumnsNeeded() As CCCDataColumn)
    End Sub
#End Region

End Class
#End Region
