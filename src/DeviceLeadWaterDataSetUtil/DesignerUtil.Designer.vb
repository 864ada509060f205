Option Strict Off
Option Explicit On

Namespace DeviceLeadWaterDataSetUtil
Public Class DesignerUtil
    Public Shared Function IsDesignTime() As Boolean
        Dim coreAssembly As System.Reflection.Assembly = GetType(Integer).Assembly
        If Not coreAssembly Is Nothing AndAlso coreAssembly.FullName.ToUpper.EndsWith("B77A5C561934E089") Then
            Return True
        End If
        Return False
    End Function
    Public Shared Function IsRunTime() As Boolean
        Dim coreAssembly As System.Reflection.Assembly = GetType(Integer).Assembly
        If Not coreAssembly Is Nothing AndAlso coreAssembly.FullName.ToUpper.EndsWith("969DB8053D3322AC") Then
            Return True
        End If
        Return False
    End Function
End Class
End Namespace
