Imports Microsoft.Office.Interop
Module InventoryModelsV5

    ''' <summary>
    ''' Submodel 4 and any value not listed run nothing.
    ''' </summary>
    Public Sub init_inventory()
        module_name = "Inventory"
        Select Case submodel
            Case 1 : Inventory_model1()
            Case 2 : Inventory_model2()
            Case 3 : Inventory_model3()
            Case 5 : Inventory_model5()
            Case 6 : inventory_model6()


        End Select

    End Sub

End Module
