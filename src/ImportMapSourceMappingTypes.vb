' Source mapping kinds run from Stores at 1 to Entity at 11, counting implicitly.
Imports Brinofen.Common.Domain

Public Enum ImportMapSourceMappingTypes
    Stores = 1
    JobTypes
    EmployeeNumbers
    SalesItem
    SalesItemGroup
    SalesItemDepartment
    SalesItemCategory
    Item
    ItemGroup
    ItemSubGroup
    Entity
End Enum
