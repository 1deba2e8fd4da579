Option Explicit On
Option Strict On

Imports EvlaVan.TorbeRel.VallaDor

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FENSALIXDataViewSettings
        Inherits FENSALIXDataViewSettingsInner

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
                Try
                        If disposing AndAlso components IsNot Nothing Then
                                components.Dispose()
                        End If
                Finally
                        MyBase.Dispose(disposing)
                End Try
        End Sub

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

#Region " Child Form Components "

#Region " Column Selection "

        '------------------------------------------
        'Allocate/unallocate buttonset for selected columns tab
        '------------------------------------------

#End Region

#Region " Sort Order "


        '------------------------------------------
        'Allocate/unallocate buttonset for sort order tab
        '------------------------------------------

#End Region

#Region " Filter "

#End Region

#Region " Conditional Formatting "

#End Region

#Region " Saved Views "


#End Region

#Region " View Options "


        '------------------------------------------
        'Allocate/unallocate buttonset for view permissions
        '------------------------------------------




#End Region 'TOC:  View Options

#Region " Info "
        Friend WithEvents btnCommands As FENSALIXMultiCommandButton
        Friend WithEvents FensalixDataViewInfo1 As FENSALIXDataViewInfo
        Friend WithEvents btnCopySQL As FENSALIXButton


#End Region 'TOC:  Info


#End Region 'TOC:  Child Form Components 

#Region " Member Variables "

        Protected m_AllowColumnSelection As Boolean
        Protected m_AllowFiltering As Boolean
        Protected m_AllowCriteria As Boolean
        Protected m_AllowSorting As Boolean
        Protected m_AllowConditionalFormatting As Boolean
        Protected m_AllowSavingViews As Boolean
        Protected m_AllowLoadingViews As Boolean

        Protected m_GridAllowReloadData As Boolean

        Protected m_blnSaveDataViewOnClose As Boolean
        Protected m_blnAllowToUseDefaultView As Boolean


#End Region 'Member Variables

#Region " Properties "


#Region " Friend "

        Protected m_ContextName As String

        Private m_viewEditableCopyAdvancedDataSource As FENSALIXDataViewDataSet


        Private m_AvailableColumnsForColumnSelection As FENSALIX_DataView_ColumnDataTable
        Private m_AvailableColumns As FENSALIX_DataView_ColumnDataTable

        Protected m_HasBeenSetup As Boolean

#End Region

#End Region

#Region " Events "

#Region " Public Events "

        Public Event DataViewChanged As FENSALIXViewForReportChangedEventArgs.FENSALIXViewForReportChangedEventHandler

        Public Event OnDataViewSaved As OnDataViewSavedEventHandler

#End Region 'Public Events

#End Region 'EVENTS

#Region " Member Variables "

#Region " Shared "
        '----------------------------------------------------------
        Private m_cmdImportDataView As FENSALIXImportDataViewCommand
        Private m_cmdExportDataView As FENSALIXExportDataViewCommand

#End Region 'Shared

#Region " CComponentDetails "


        '----------------------------------------------------------
        Private m_strPreviousDataViewName As String

        Private m_blnPreviousIsMyDefaultView As Nullable(Of Boolean)
        Private m_blnPreviousIsSharedDefaultView As Nullable(Of Boolean)

        Private m_dstViewPermissions As FENSALIXPermissionObjectDataSet

        Private m_blnIsReloadingList As Boolean

#End Region 'CComponentDetails

#End Region

End Class
