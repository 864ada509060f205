Option Strict Off
Option Explicit On

Namespace DeviceLeadWaterDataSetTableAdapters

    Public Class ActiveBuildingsTableAdapter
        Inherits LookupTableAdapter

        Public Sub New()
            MyBase.New("SELECT BLDG FROM ActiveBuildings ORDER BY BLDG")
        End Sub

        Public Overloads Function Fill(ByVal dataTable As DeviceLeadWaterDataSet.ActiveBuildingsDataTable) As Integer
            Return Me.FillTable(dataTable)
        End Function
    End Class

End Namespace
