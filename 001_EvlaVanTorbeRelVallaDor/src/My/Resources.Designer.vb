Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The project's resources (My/Resources.resx and the files in My/Resources), read through one
    ''' ResourceManager.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("EvlaVan.TorbeRel.VallaDor.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property CCCDataTableDesignerTemplate() As String
            Get
                Return ResourceManager.GetString("CCCDataTableDesignerTemplate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CCCDataTableDesignerTemplateMsgStore() As String
            Get
                Return ResourceManager.GetString("CCCDataTableDesignerTemplateMsgStore", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CCCDataTableTemplate() As String
            Get
                Return ResourceManager.GetString("CCCDataTableTemplate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CCCTableAdapterDesignerTemplate() As String
            Get
                Return ResourceManager.GetString("CCCTableAdapterDesignerTemplate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CCCTableAdapterTemplate() As String
            Get
                Return ResourceManager.GetString("CCCTableAdapterTemplate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CCCTypeScriptDataTableDesignerTemplate() As String
            Get
                Return ResourceManager.GetString("CCCTypeScriptDataTableDesignerTemplate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CCCTypeScriptDataTableTemplate() As String
            Get
                Return ResourceManager.GetString("CCCTypeScriptDataTableTemplate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColumnFormats() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("ColumnFormats", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property EnsureUserNameExists() As String
            Get
                Return ResourceManager.GetString("EnsureUserNameExists", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FENSALIXStylesheet() As String
            Get
                Return ResourceManager.GetString("FENSALIXStylesheet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FilterOperator() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("FilterOperator", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property HelpTemplate() As String
            Get
                Return ResourceManager.GetString("HelpTemplate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ImportBehaviour() As String
            Get
                Return ResourceManager.GetString("ImportBehaviour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReportDefinition() As String
            Get
                Return ResourceManager.GetString("ReportDefinition", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SyncMetaDataExecute() As String
            Get
                Return ResourceManager.GetString("SyncMetaDataExecute", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SyncMetaDataView() As String
            Get
                Return ResourceManager.GetString("SyncMetaDataView", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _FENSALIX_DataSourceHelp_cccrpt() As String
            Get
                Return ResourceManager.GetString("_FENSALIX_DataSourceHelp_cccrpt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _FENSALIX_DataSourceHelp_Columns_cccrpt() As String
            Get
                Return ResourceManager.GetString("_FENSALIX_DataSourceHelp_Columns_cccrpt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _FENSALIX_DataSourceHelp_ColumnsCategories_cccrpt() As String
            Get
                Return ResourceManager.GetString("_FENSALIX_DataSourceHelp_ColumnsCategories_cccrpt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _FENSALIX_DataSourceHelp_ColumnsSummary_cccrpt() As String
            Get
                Return ResourceManager.GetString("_FENSALIX_DataSourceHelp_ColumnsSummary_cccrpt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _FENSALIX_DataSourceHelp_ColumnsSummaryDesc_cccrpt() As String
            Get
                Return ResourceManager.GetString("_FENSALIX_DataSourceHelp_ColumnsSummaryDesc_cccrpt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _FENSALIX_DataSourceHelp_ColumnsSummaryPK_cccrpt() As String
            Get
                Return ResourceManager.GetString("_FENSALIX_DataSourceHelp_ColumnsSummaryPK_cccrpt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _FENSALIX_DataSourceHelp_ExtraInfo_cccrpt() As String
            Get
                Return ResourceManager.GetString("_FENSALIX_DataSourceHelp_ExtraInfo_cccrpt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _FENSALIX_DataSourceHelp_LinksChild_cccrpt() As String
            Get
                Return ResourceManager.GetString("_FENSALIX_DataSourceHelp_LinksChild_cccrpt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _FENSALIX_DataSourceHelp_LinksParent_cccrpt() As String
            Get
                Return ResourceManager.GetString("_FENSALIX_DataSourceHelp_LinksParent_cccrpt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _FENSALIX_DataSourceHelp_RelatedDiagramHelpTopics_cccrpt() As String
            Get
                Return ResourceManager.GetString("_FENSALIX_DataSourceHelp_RelatedDiagramHelpTopics_cccrpt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _FENSALIX_DataSourceHelp_RelatedHelpTopics_cccrpt() As String
            Get
                Return ResourceManager.GetString("_FENSALIX_DataSourceHelp_RelatedHelpTopics_cccrpt", resourceCulture)
            End Get
        End Property

    End Module

End Namespace
