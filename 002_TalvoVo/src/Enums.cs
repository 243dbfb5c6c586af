/*
 * Holds enumerations naming the three CSi products and, per product, the interfaces reached from
 * its model object, such as the cPropFrame interface that the catalog classes' ReadSection methods
 * receive. The three interface enums list the same names in the same order, except that the
 * CSiBridge one begins with cSapModel rather than SapModel.
 */
namespace TalvoVo
{
    /// <summary>
    /// Not required constants.
    /// </summary>
    public enum CSiSoftLine
    { 
        /// <summary>
        /// Sap2000, Etabs and CSiBridge take the implicit values 0, 1 and 2.
        /// </summary>
        Sap2000,
        Etabs,
        CSiBridge
    }
    /// <summary>
    /// Members take implicit values from zero in declaration order, so cPropFrame is 6 here and in
    /// both other interface enums. Inserting or reordering a member shifts every value after it and
    /// breaks that alignment across the three enums.
    /// </summary>
    public enum CSiInterfacesSAP
    {
        SapModel,
        cGroup,
        cPropTendon,
        cPropRebar,
        cPropMaterial,
        cPropLink,
        cPropFrame,
        cPropArea,
        cCombo,
        cPointObj,
        cPattern,
        cOptions,
        cLoadPatterns,
        cLoadCases,
        cLinkObj,
        cLinkElm,
        cPointElm,
        cLineElm,
        cAnalysisResults,
        cTendonObj,
        cPropAreaSpring,
        cPropLineSpring,
        cPropPointSpring,
        cDetailing,
        cSpandrelLabel,
        cPierLabel,
        cSelect,
        cDiaphragm,
        cStory,
        cGridSys,
        cDesignCompositeBeam,
        cDatabaseTables,
        cDesignResults,
        cView,
        cTower,
        cDesignConcreteSlab,
        cDesignShearWall,
        cFunction,
        cFrameObj,
        cFile,
        cEditPoint,
        cEditGeneral,
        cEditFrame,
        cEditArea,
        cDesignSteel,
        cDesignConcrete,
        cConstraint,
        cAreaObj,
        cAreaElm,
        cAnalyze,
        cGenDispl
    }

    /// <summary>
    /// Kept identical to CSiInterfacesSAP in names and order, so a value cast between the two
    /// through int lands on the same-named member; any change must be made in both.
    /// </summary>
    public enum CSiInterfacesETABS
    {
        SapModel,
        cGroup,
        cPropTendon,
        cPropRebar,
        cPropMaterial,
        cPropLink,
        cPropFrame,
        cPropArea,
        cCombo,
        cPointObj,
        cPattern,
        cOptions,
        cLoadPatterns,
        cLoadCases,
        cLinkObj,
        cLinkElm,
        cPointElm,
        cLineElm,
        cAnalysisResults,
        cTendonObj,
        cPropAreaSpring,
        cPropLineSpring,
        cPropPointSpring,
        cDetailing,
        cSpandrelLabel,
        cPierLabel,
        cSelect,
        cDiaphragm,
        cStory,
        cGridSys,
        cDesignCompositeBeam,
        cDatabaseTables,
        cDesignResults,
        cView,
        cTower,
        cDesignConcreteSlab,
        cDesignShearWall,
        cFunction,
        cFrameObj,
        cFile,
        cEditPoint,
        cEditGeneral,
        cEditFrame,
        cEditArea,
        cDesignSteel,
        cDesignConcrete,
        cConstraint,
        cAreaObj,
        cAreaElm,
        cAnalyze,
        cGenDispl
    }

    public enum CSiInterfacesBRIDGE
    {
        /// <summary>
        /// The only member whose name differs from the other two enums; it still holds value 0, so
        /// position-based casts line up with SapModel.
        /// </summary>
        cSapModel,
        cGroup,
        cPropTendon,
        cPropRebar,
        cPropMaterial,
        cPropLink,
        cPropFrame,
        cPropArea,
        cCombo,
        cPointObj,
        cPattern,
        cOptions,
        cLoadPatterns,
        cLoadCases,
        cLinkObj,
        cLinkElm,
        cPointElm,
        cLineElm,
        cAnalysisResults,
        cTendonObj,
        cPropAreaSpring,
        cPropLineSpring,
        cPropPointSpring,
        cDetailing,
        cSpandrelLabel,
        cPierLabel,
        cSelect,
        cDiaphragm,
        cStory,
        cGridSys,
        cDesignCompositeBeam,
        cDatabaseTables,
        cDesignResults,
        cView,
        cTower,
        cDesignConcreteSlab,
        cDesignShearWall,
        cFunction,
        cFrameObj,
        cFile,
        cEditPoint,
        cEditGeneral,
        cEditFrame,
        cEditArea,
        cDesignSteel,
        cDesignConcrete,
        cConstraint,
        cAreaObj,
        cAreaElm,
        cAnalyze,
        cGenDispl
    }
}
