Partial Class FlushSurveyEntry
    Inherits System.Windows.Forms.Form

    Friend WithEvents BUILDINGNAME As System.Windows.Forms.TextBox
    Friend WithEvents CurrentBLDG As System.Windows.Forms.TextBox
    Friend WithEvents Address As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Floor As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FunctionalSpace As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LogOffButton As System.Windows.Forms.Button
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents NewButton As System.Windows.Forms.Button
    Friend WithEvents SurveyDataGrid As System.Windows.Forms.DataGrid
    Friend WithEvents UserName As System.Windows.Forms.TextBox
    Friend WithEvents MaxMinButton As System.Windows.Forms.Button
    Friend WithEvents FixtureType As System.Windows.Forms.ComboBox

    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ViewAll As System.Windows.Forms.RadioButton
    Friend WithEvents ViewUncollected As System.Windows.Forms.RadioButton
    Friend WithEvents iTag As System.Windows.Forms.TextBox
    Friend WithEvents ClosestRoom As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents FixtureNumber As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CatID As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Barcode_Login As Barcode.Barcode
    Friend WithEvents FloorLookupBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DeviceLeadWaterDataSet As RennoLor.DeviceLeadWaterDataSet
    Friend WithEvents FSpaceLookupBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ClosestRoomLookupBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents FloorLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.FloorLookupTableAdapter
    Friend WithEvents FSpaceLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.FSpaceLookupTableAdapter
    Friend WithEvents ClosestRoomLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.ClosestRoomLookupTableAdapter
    Friend WithEvents FixtureTypeLookupBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents FixtureNumberLookupBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents FixtureTypeLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.FixtureTypeLookupTableAdapter
    Friend WithEvents FixtureNumberLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.FixtureNumberLookupTableAdapter
    Friend WithEvents CatalogIDLookupBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents CatalogIDLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.CatalogIDLookupTableAdapter
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents FixtureListGridBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents FixtureListGridTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.FixtureListGridTableAdapter
    Friend WithEvents ClearFloorRutton As System.Windows.Forms.Button
    Friend WithEvents ClearFixtureButton As System.Windows.Forms.Button
    Friend WithEvents ClearFuncSpaceButton As System.Windows.Forms.Button
    Friend WithEvents ClearClosestRoomButton As System.Windows.Forms.Button
    Friend WithEvents ClearTypeButton As System.Windows.Forms.Button
    Friend WithEvents ClearCatIDButton As System.Windows.Forms.Button
    Friend WithEvents ClearOldCatIDButton As System.Windows.Forms.Button
End Class
