Imports System.ComponentModel
Imports System.Configuration

''' <summary>
''' Defines the supported ProSuite products.
''' </summary>
Public Enum ProProduct
    ''' <summary>
    ''' Unknown has no matching settings property, so lookups for it return Nothing.
    ''' </summary>
    Unknown
    ProSolution
    ProMonitor
    ProPortal
    FENSALIXFramework
End Enum

''' <summary>
''' Defines the supported ProSuite attributes.
''' </summary>
Public Enum ProSuiteAttribute
    ''' <summary>
    ''' Member names must equal the configuration attribute names, because GetAttributeValue looks
    ''' them up by ToString().
    ''' </summary>
    CORSOrigins
    AllowedHosts
    AllowedServers
End Enum

''' <summary>
''' Represents the ProSuiteSettings configuration section for ProSuite-specific settings.
''' </summary>
''' <remarks>
''' This class extends ConfigurationSection and enables strongly typed access to
''' ProSuite-related configuration settings.
''' </remarks>
Public Class ProSuiteSettings
    Inherits ConfigurationSection

    ''' <summary>
    ''' Read once when the class is first used. If the section is absent this is Nothing, and every
    ''' lookup throws.
    ''' </summary>
    Private Shared ReadOnly _instance As ProSuiteSettings = DirectCast(ConfigurationManager.GetSection("ProSuiteSettings"), ProSuiteSettings)

    '
    ' ProSuite Attributes
    '
    <ConfigurationProperty("CORSOrigins")>
    Private ReadOnly Property CORSOriginsRaw As String
        Get
            ' GetAttributeValue reads this value by name through ElementInformation, not through
            ' this getter.
            Return CStr(Me("CORSOrigins"))
        End Get
    End Property

    <ConfigurationProperty("AllowedHosts")>
    Private ReadOnly Property AllowedHostsRaw As String
        Get
            Return CStr(Me("AllowedHosts"))
        End Get
    End Property

    <ConfigurationProperty("AllowedServers")>
    Private ReadOnly Property AllowedServersRaw As String
        Get
            Return CStr(Me("AllowedServers"))
        End Get
    End Property

    '
    ' ProSuite Products
    '
    <ConfigurationProperty("FENSALIXFramework")>
    Private ReadOnly Property FENSALIXFramework As ProSuiteSettingsSubSection
        Get
            ' Property names must equal ProProduct member names; GetProSuiteSettingsSubSection
            ' finds them by reflection.
            Return DirectCast(Me("FENSALIXFramework"), ProSuiteSettingsSubSection)
        End Get
    End Property

    <ConfigurationProperty("ProSolution")>
    Private ReadOnly Property ProSolution As ProSuiteSettingsSubSection
        Get
            Return DirectCast(Me("ProSolution"), ProSuiteSettingsSubSection)
        End Get
    End Property

    <ConfigurationProperty("ProMonitor")>
    Private ReadOnly Property ProMonitor As ProSuiteSettingsSubSection
        Get
            Return DirectCast(Me("ProMonitor"), ProSuiteSettingsSubSection)
        End Get
    End Property

    <ConfigurationProperty("ProPortal")>
    Private ReadOnly Property ProPortal As ProSuiteSettingsSubSection
        Get
            Return DirectCast(Me("ProPortal"), ProSuiteSettingsSubSection)
        End Get
    End Property

    ''' <summary>
    ''' Retrieves a configuration value for a specified ProSuite setting.
    ''' </summary>
    ''' <typeparam name="T">Type of the value to retrieve.</typeparam>
    ''' <param name="key">The ProSuite setting key (e.g., CORSOrigins, AllowedHosts).</param>
    ''' <param name="defaultValue">The default value if the setting is not found (default is Nothing).</param>
    ''' <returns>The value of the setting or the specified default value if the setting is not found.</returns>
    Public Shared Function GetAttributeValue(Of T)(key As ProSuiteAttribute, Optional defaultValue As T = Nothing) As T
        Dim keyName As String = key.ToString()
        ' Properties is keyed by configuration name, which here equals the enum member name.
        Dim prop As System.Configuration.PropertyInformation = _instance.ElementInformation.Properties(keyName)

        ' Missing, empty or whitespace-only values all return defaultValue.
        If prop Is Nothing OrElse String.IsNullOrWhiteSpace(Convert.ToString(prop.Value)) Then
            Return defaultValue
        End If

        Try
            Dim converter As TypeConverter = TypeDescriptor.GetConverter(GetType(T))
            ' E.g. T = Integer and value "30" gives 30. Rejected values fall through to
            ' ChangeType, and any failure returns defaultValue.
            If converter IsNot Nothing AndAlso converter.IsValid(prop.Value) Then
                Return CType(converter.ConvertFromInvariantString(prop.Value.ToString()), T)
            End If
            ' - Use ChangeType if TypeConverter is unavailable or invalid
            Return CType(Convert.ChangeType(prop.Value, GetType(T)), T)
        Catch
            Return defaultValue
        End Try
    End Function

    ''' <summary>
    ''' Retrieves the APIAddress for the specified ProSuite product.
    ''' </summary>
    ''' <param name="product">The ProSuite product name.</param>
    ''' <returns>The APIAddress for the specified product, or Nothing if not found.</returns>
    Public Shared Function GetAPIAddress(product As ProProduct) As String
        Dim element = GetProSuiteSettingsSubSection(product)
        Return element?.APIAddress
    End Function

    ''' <summary>
    ''' Retrieves the ProSuiteSettingsSubSection for the specified ProSuite product or returns Nothing if not found.
    ''' </summary>
    ''' <param name="product">The ProSuite product name.</param>
    ''' <returns>The ProSuiteSettingsSubSection of the specified product or Nothing if not found.</returns>
    Private Shared Function GetProSuiteSettingsSubSection(product As ProProduct) As ProSuiteSettingsSubSection

        ' Only non-public instance properties are searched; renaming either side makes this return
        ' Nothing.
        Dim prop = _instance.GetType().GetProperty(product.ToString(), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If prop IsNot Nothing Then
            Return DirectCast(prop.GetValue(_instance), ProSuiteSettingsSubSection)
        End If

        Return Nothing
    End Function

End Class

''' <summary>
''' Represents a ProSuite settings subsection containing APIAddress for its products.
''' </summary>
''' <remarks>
''' This class extends ConfigurationElement to represent individual elements in the ProSuiteSettings
''' configuration section. Each ProSuite product (e.g., ProSolution, ProMonitor) has an instance of this
''' class to store its specific configuration details.
''' </remarks>
Public Class ProSuiteSettingsSubSection
    Inherits ConfigurationElement

    <ConfigurationProperty("APIAddress")>
    Public ReadOnly Property APIAddress As String
        Get
            Return CStr(Me("APIAddress"))
        End Get
    End Property

End Class
