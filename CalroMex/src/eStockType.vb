''' <summary>
''' The StockTypeID values of the reports, as ElriDor numbers them. Social reports are those of the
''' whole farm (ElriDor's estAll).
''' </summary>
Friend Enum eStockType
    Dairy = ElriDor.ClsGlobal.EstStockType.estDairy
    Sheep = ElriDor.ClsGlobal.EstStockType.estSheep
    Beef = ElriDor.ClsGlobal.EstStockType.estBeef
    Other = ElriDor.ClsGlobal.EstStockType.estOther
    Social = ElriDor.ClsGlobal.EstStockType.estAll
    Other2 = ElriDor.ClsGlobal.EstStockType.estOther2
    Crops = ElriDor.ClsGlobal.EstStockType.estCrop
End Enum
