Option Strict Off
Option Explicit On

Namespace DeviceLeadWaterDataSetTableAdapters

    Public Class OutletLookupTableAdapter
        Inherits LookupTableAdapter

        Public Sub New()
            MyBase.New("SELECT OutletType FROM OutletLookup ORDER BY OutletType")
        End Sub

        Public Overloads Function Fill(ByVal dataTable As DeviceLeadWaterDataSet.OutletLookupDataTable) As Integer
            Return Me.FillTable(dataTable)
        End Function
    End Class

End Namespace
