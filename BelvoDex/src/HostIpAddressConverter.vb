' Supplies the HostIpAddress drop-down in a property grid, offering a fixed list of three entries
' as standard values.
Imports System.ComponentModel

Public Class HostIpAddressConverter
    Inherits StringConverter
    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function
    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
        Dim value As New List(Of String) From {"193.214.20.211", "91.102.24.142", "91.102.24.111"}
        Return New StandardValuesCollection(value)
    End Function
    ''' <summary>
    ''' Returning False keeps the list non-exclusive, so a user can still type an entry not on it.
    ''' </summary>
    Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return False
    End Function
End Class
