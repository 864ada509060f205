Option Strict Off
Option Explicit On

Namespace DeviceLeadWaterDataSetTableAdapters

    Public Class SpaceUseLookupTableAdapter
        Inherits LookupTableAdapter

        Public Sub New()
            MyBase.New("SELECT SpaceDescription FROM SpaceUseLookup ORDER BY SpaceDescription")
        End Sub

        Public Overloads Function Fill(ByVal dataTable As DeviceLeadWaterDataSet.SpaceUseLookupDataTable) As Integer
            Return Me.FillTable(dataTable)
        End Function
    End Class

End Namespace
