using System;
using System.Drawing;
using Dravarel.MGDS;

namespace Dravarel.MGDS
{
    #region Enumerations
    /// <summary>
    /// Contains the menu item Command IDs.
    /// </summary>
    [Serializable]
    public enum CMenu
    {
        /// <summary>
        /// Command IDs come from two separate numbering ranges. One group sits in the 57600s and a
        /// few others near 57850, and the rest sit around 5100–5830. Members are matched by value
        /// and not by block, so an ID must never be renumbered to fit the block it is listed in.
        /// </summary>
        FileNew                 = 57600,
        FileOpen                = 57601,
        FileImport              = 5165,
        FileClose               = 57602,
        FileSave                = 5166,
        FileSaveAs              = 5243,
        FileSaveWindowAndLayers = 5593,
        FileSaveWindowAs        = 5620,
        FileWindowNew           = 5588,
        FileWindowClone         = 5619,
        FileWindowOpen          = 5589,
        FileWindowEdit          = 5184,
        FileBatchPrint          = 5800,
        FilePublish             = 5798,
        FileBatchPublish        = 5799,
        FileWindowExport        = 5591,
        FileBatchExport         = 5801,
        FileWindowClose         = 5592,
        FileWindowPageSetup     = 5652,
        FileOrigin              = 5158,
        FileDocumentProperties  = 5710,
        FileDocumentDefaults    = 5712,
        FilePreferences         = 5220,
        FilePreferenceFiles     = 5221,
        FileDefAliases          = 5468,
        FileAliases             = 5459,
        FileDatabaseLinks       = 5488,
        FileStylePath           = 5460,
        FilePrint               = 5218,
        FilePageSetup           = 5219,
        FileCStyleModify        = 5144,
        FileLStyleModify        = 5148,
        FileMStyleModify        = 5316,
        FileIStyleModify        = 5314,
        FileMnemDefs            = 5294,
        FileSchemaDef           = 5147,
        FileFontCompile         = 5168,
        /// <summary>
        /// FileMRU1 to FileMRU9 are the consecutive values 5653–5661, so the nth entry is FileMRU1
        /// + (n − 1). For example, entry 4 is 5653 + 3 = 5656. Code that indexes into this list
        /// this way breaks if a gap is opened in the run.
        /// </summary>
        FileMRU1                = 5653,
        FileMRU2                = 5654,
        FileMRU3                = 5655,
        FileMRU4                = 5656,
        FileMRU5                = 5657,
        FileMRU6                = 5658,
        FileMRU7                = 5659,
        FileMRU8                = 5660,
        FileMRU9                = 5661,
        /// <summary>
        /// The W variants continue the MRU run straight on from FileMRU9 (5661), giving 5662–5670.
        /// FileMRU1W is therefore FileMRU1 + 9.
        /// </summary>
        FileMRU1W               = 5662,
        FileMRU2W               = 5663,
        FileMRU3W               = 5664,
        FileMRU4W               = 5665,
        FileMRU5W               = 5666,
        FileMRU6W               = 5667,
        FileMRU7W               = 5668,
        FileMRU8W               = 5669,
        FileMRU9W               = 5670,
        FileExit                = 57665,

        /// <summary>
        /// This is an alias, written as a reference to another member. If FileWindowClose changes,
        /// this value follows it automatically.
        /// </summary>
        FileViewClose           = CMenu.FileWindowClose,
        /// <summary>
        /// This has the same literal value as WindowOrganizer (5122). Because the two members share
        /// a value, Enum.ToString and Enum.GetName may return either name, and a switch cannot use
        /// both as separate case labels. A change to one literal does not move the other.
        /// </summary>
        FileCatalog             = 5122,
        /// <summary>
        /// An alias of FileWindowEdit, so both names send command 5184.
        /// </summary>
        FileLayerChange         = CMenu.FileWindowEdit,

        EditUndo                = 5155,
        EditRedo                = 5153,
        EditCut                 = 5145,
        EditCopy                = 5143,
        EditPaste               = 5151,
        EditPasteLink           = 5152,
        EditDelete              = 5146,
        /// <summary>
        /// EditInstancePath, EditInstanceOpen and EditInstanceUpdate share the literals 5456, 5457
        /// and 5446 with ObjectInstancePath, ObjectInstanceOpen and ObjectInstanceUpdate. If a
        /// value changes, it has to be changed in both places.
        /// </summary>
        EditInstancePath        = 5456,
        EditInstanceOpen        = 5457,
        EditInstanceUpdate      = 5446,
        /// <summary>
        /// EditPhotoPath and EditPhotoOpen repeat the literals of AlterPhotoPath and AlterPhotoOpen
        /// (5297 and 5216). These are separate literals and not references, so they must be kept
        /// equal by hand.
        /// </summary>
        EditPhotoPath           = 5297,
        EditPhotoOpen           = 5216,
        /// <summary>
        /// EditRasterPath, EditRasterOpen and EditRasterUpdate (5422–5424) repeat the literals of
        /// AlterRasterProperties, AlterRasterOpen and AlterRasterUpdate.
        /// </summary>
        EditRasterPath          = 5422,
        EditRasterOpen          = 5423,
        EditRasterUpdate        = 5424,
        EditManyPaths           = 5685,
        EditOleInsert           = 57856,
        EditOleLinks            = 57857,
        EditOleObject           = 57872,
        EditOleBoundary         = 5778,
        EditOleShowAll          = 5775,
        EditOleResetSize        = 5675,
        EditFence               = 5162,
        EditSelectAll           = 5249,
        EditInvertSelection     = 5260,
        EditDeselectAll         = 5132,
        EditPrim                = 5227,
        EditObject              = 5226,
        EditProjectLabel        = 5406,
        EditWorkspaceLabel      = 5477,
        EditSUFileLabel         = 5576,

        QueryAngle              = 5188,
        QueryArea               = 5189,
        QueryDetails            = 5225,
        QueryDistance           = 5190,
        QueryNumber             = 5191,
        QueryPathlen            = 5192,
        QueryPerimeter          = 5193,
        QueryPosition           = 5194,
        QueryRadius             = 5195,
        QuerySlope              = 5196,
        QueryVolume             = 5197,

        /// <summary>
        /// The Meas members are references to the Query members, so each pair is a single command
        /// ID under two names.
        /// </summary>
        MeasAngle               = CMenu.QueryAngle,
        MeasArea                = CMenu.QueryArea,
        MeasDistance            = CMenu.QueryDistance,
        MeasNumber              = CMenu.QueryNumber,
        MeasPathlen             = CMenu.QueryPathlen,
        MeasPerimeter           = CMenu.QueryPerimeter,
        MeasPosition            = CMenu.QueryPosition,
        MeasRadius              = CMenu.QueryRadius,
        MeasSlope               = CMenu.QuerySlope,
        MeasVolume              = CMenu.QueryVolume,

        /// <summary>
        /// The PopupHit IDs run in a consecutive block from 5499 to 5515, Default first and then
        /// the snap kinds in alphabetical order. Any code that computes an offset from
        /// PopupHitDefault relies on there being no gaps.
        /// </summary>
        PopupHitDefault         = 5499,
        PopupHitPreferred       = 5500,
        PopupHitAxes            = 5501,
        PopupHitBox             = 5502,
        PopupHitCentre          = 5503,
        PopupHitDot             = 5504,
        PopupHitEnd             = 5505,
        PopupHitFace            = 5506,
        PopupHitGrid            = 5507,
        PopupHitInside          = 5508,
        PopupHitLine            = 5509,
        PopupHitMiddle          = 5510,
        PopupHitNormal          = 5511,
        PopupHitOrigin          = 5512,
        PopupHitPoint           = 5513,
        PopupHitTangent         = 5514,
        PopupHitVertex          = 5515,

        SetAxesAngle            = 5111,
        SetAxesCentre           = 5112,
        SetAxesMove             = 5113,
        SetAxesNormal           = 5114,
        SetAxesOnOff            = 5115,
        SetAxesReset            = 5116,
        SetAxesScale            = 5117,
        SetAxesSpinX            = 5118,
        SetAxesSpinY            = 5119,
        SetAxesSpinZ            = 5120,
        SetCStyle               = 5250,
        SetColour               = 5251,
        SetEdit                 = 5252,
        SetFacet                = 5253,
        SetGrid                 = 5254,
        SetJustify              = 5255,
        SetLStyle               = 5256,
        SetMatAllFaces          = 5328,
        SetMatPerFace           = 5329,
        SetMatFromFace          = 5318,
        SetMatSelectFace        = 5302,
        SetIStyle               = 5319,
        SetName                 = 5257,
        SetUnit                 = 5258,

        ObjectNew               = 5201,
        ObjectFromSelection     = 5707,
        ObjectInsert            = 5343,
        ObjectLibrary           = 5185,
        /// <summary>
        /// These three members duplicate the Edit Instance literals. See EditInstancePath.
        /// </summary>
        ObjectInstanceOpen      = 5457,
        ObjectInstanceUpdate    = 5446,
        ObjectInstancePath      = 5456,
        ObjectBurn              = 5443,
        ObjectAssemblyNew       = 5697,
        ObjectAssemblyFromSelection  = 5702,
        ObjectAssemblyOpen      = 5698,
        ObjectAssemblyClose     = 5699,
        ObjectAssemblyDissolve  = 5700,
        ObjectHook              = 5199,
        ObjectScale             = 5204,
        ObjectAttrib            = 5110,
        ObjectList              = 5200,
        ObjectRenObj            = 5202,
        ObjectRenSel            = 5301,
        ObjectRenSequence       = 5259,
        ObjectGet               = 5170,
        ObjectReplace           = 5203,
        ObjectSuper             = 5205,
        ObjectReposition        = 5206,
        ObjectFormat            = 5169,
        ObjectSchedule          = 5245,

        /// <summary>
        /// The letter suffixes on the Cons members are names used as they stand. The same suffixes
        /// EEM, P3 and CPP also appear as RBandArc member names.
        /// </summary>
        ConsArcACP              = 5104,
        ConsArcCPP              = 5105,
        ConsArcP3               = 5106,
        ConsArcEEM              = 5481,
        ConsArcRCPP             = 5107,
        ConsArcRPP              = 5482,
        ConsArrayPath           = 5213,
        ConsArrayPolar          = 5108,
        ConsArrayRect           = 5109,
        ConsCircleP2            = 5124,
        ConsCircleP3            = 5125,
        ConsCircleCP            = 5479,
        ConsCirclePC            = 5126,
        ConsCirclePPC           = 5478,
        ConsCircleRC            = 5127,
        ConsCircleRPP           = 5128,
        ConsCurveCloudRect      = 5671,
        ConsCurveCloudText      = 5672,
        ConsCurveConnArc        = 5673,
        ConsCurveTangentArcs    = 5674,
        ConsCurveRevisionClouds = 5807,
        ConsDimAngle            = 5134,
        ConsDimArcLen           = 5706,
        ConsDimChain            = 5135,
        ConsDimDatum            = 5136,
        ConsDimDistance         = 5137,
        ConsDimRadius           = 5138,
        ConsDimRun              = 5139,
        ConsDimShowUnit         = 5140,
        ConsDivAngle            = 5498,
        ConsDivDistance         = 5141,
        ConsDivPath             = 5142,
        ConsEllipse             = 5156,
        ConsHatch               = 5172,
        ConsHelix               = 5782,
        ConsLine                = 5186,
        /// <summary>
        /// This shares the value 5384 with AlterTextBurnIn. A name lookup on this value may return
        /// either member.
        /// </summary>
        ConsLineFromText        = 5384,
        /// <summary>
        /// This shares the value 5386 with AlterPhotoBurnIn.
        /// </summary>
        ConsLineFromPhoto       = 5386,
        ConsOLine               = 5210,
        ConsPolyCirc            = 5489,
        ConsPolyIn              = 5490,
        ConsPolySide            = 5491,
        ConsPhotoNew            = 5217,
        ConsRasterNew           = 5421,
        ConsRect                = 5233,
        ConsEditRepeat          = 5154,
        ConsRuleX               = 5241,
        ConsRuleY               = 5242,
        ConsRuleA               = 5240,
        /// <summary>
        /// ConsRuleX, ConsRuleY and ConsRuleA are 5241, 5242 and 5240. Their declaration order does
        /// not follow their numeric order.
        /// </summary>
        ConsRule2               = 5344,
        ConsTraceArea           = 5642,
        ConsTrace               = 5274,
        ConsTraceClosed         = 5495,
        ConsTraceSpaghetti      = 5686,
        ConsTextText            = 5272,

        AlterAlign              = 5102,
        AlterBreak              = 5121,
        AlterChamfer            = 5123,
        AlterChangeRadius       = 5483,
        AlterFacet              = 5161,
        AlterFillet             = 5167,
        AlterGlue               = 5171,
        AlterIntersect          = 5182,
        AlterJoin               = 5183,
        AlterMove               = 5149,

        AlterTextEdit           = 5271,
        AlterTextWidth          = 5704,
        AlterRegenText          = 5235,
        /// <summary>
        /// This has the same value as ConsLineFromText (5384). The two names are the same command.
        /// </summary>
        AlterTextBurnIn         = 5384,

        AlterPathDelete         = 5214,
        AlterPathLStyle         = 5523,
        AlterPathMove           = 5215,
        AlterPathSlope          = 5793,
        AlterPhotoBoundary      = 5749,
        AlterPhotoAspect        = 5646,
        AlterPhotoContent       = 5647,
        /// <summary>
        /// AlterPhotoPath and AlterPhotoOpen duplicate the literals of EditPhotoPath and
        /// EditPhotoOpen.
        /// </summary>
        AlterPhotoPath          = 5297,
        AlterPhotoOpen          = 5216,
        /// <summary>
        /// This has the same value as ConsLineFromPhoto (5386).
        /// </summary>
        AlterPhotoBurnIn        = 5386,
        AlterPhotoShowAll       = 5795,

        AlterRasterBoundary     = 5777,
        /// <summary>
        /// This shares 5422 with EditRasterPath. The next two members also share values with
        /// EditRasterOpen and EditRasterUpdate.
        /// </summary>
        AlterRasterProperties   = 5422,
        AlterRasterOpen         = 5423,
        AlterRasterUpdate       = 5424,
        AlterRasterShowAll      = 5779,

        AlterDimensionMerge     = 5711,
        AlterDimensionSplit     = 5714,

        AlterReverse            = 5238,
        AlterSegDelete          = 5246,
        AlterSegMove            = 5247,
        AlterShadow             = 5261,
        AlterSmoothMidpt        = 5268,
        AlterSmoothVertex       = 5287,
        AlterSnip               = 5265,
        AlterSnipIn             = 5266,
        AlterSnipOut            = 5267,
        AlterTran2DRot          = 5275,
        AlterTran3DRot          = 5276,
        AlterTranEnlarge        = 5277,
        AlterTranMirror         = 5278,
        AlterTranStretch        = 5279,
        AlterTrim               = 5280,
        AlterVertexAdd          = 5282,
        AlterVertexDelete       = 5284,
        AlterVertexMove         = 5285,
        AlterVertexBox          = 5283,
        AlterVertexBoxTrim      = 5640,
        AlterVertexFence        = 5438,
        AlterVertexFenceTrim    = 5641,

        SolidClumpCreate        = 5129,
        SolidClumpUnclump       = 5281,
        SolidClumpFragment      = 5298,
        SolidClumpMeshClump     = 5741,
        SolidClumpTriang        = 5342,
        SolidClumpQuadFace      = 5374,
        SolidClumpHoles         = 5341,
        SolidClumpSmoothAng     = 5324,
        SolidClumpSmoothEdge    = 5432,

        SolidConsExtrude        = 5159,
        SolidConsDisplace       = 5676,
        SolidConsSweep          = 5270,
        /// <summary>
        /// This literal 5130 is also used by OrganizerShowSavedView. Both names therefore send the
        /// same ID, and a switch over CMenu cannot tell them apart.
        /// </summary>
        SolidConsTaper          = 5130,
        SolidConsRevolve        = 5239,
        SolidConsRevolvePos     = 5427,
        SolidConsRevolveAngle   = 5428,
        SolidConsCone           = 5463,
        SolidConsCuboid         = 5429,
        SolidConsCylinder       = 5430,
        SolidConsSphere         = 5431,

        SolidBoolAdd            = 5338,
        SolidBoolRemove         = 5339,
        SolidBoolRemoveSel      = 5433,
        SolidBoolIntersect      = 5340,
        SolidBoolClash          = 5522,
        SolidBoolCarve          = 5467,
        SolidBoolPocket         = 5434,
        SolidBoolProfile        = 5435,
        SolidBoolPunch          = 5466,
        SolidBoolSlice          = 5262,
        SolidBoolSliceAbove     = 5263,
        SolidBoolSliceBelow     = 5264,
        SolidBoolSliceBetween   = 5288,

        SolidFaceAdd            = 5679,
        SolidFaceDelete         = 5299,
        SolidFaceExtrude        = 5681,
        SolidFaceMerge          = 5682,
        SolidFaceMove           = 5300,
        SolidFaceSplit          = 5683,
        SolidFaceMeshFace       = 5739,
        SolidFaceMeshSurface    = 5740,

        /// <summary>
        /// The SolidMaterial members that reference SetMat* are aliases. PerSurface, SolidToFaces
        /// and FacesToSolid have their own values.
        /// </summary>
        SolidMaterialAllFaces   = CMenu.SetMatAllFaces,
        SolidMaterialPerSurface = 5742,
        SolidMaterialPerFace    = CMenu.SetMatPerFace,
        SolidMaterialSolidToFaces = 5743,
        SolidMaterialFacesToSolid = 5745,
        SolidMaterialSelectFromFace = CMenu.SetMatSelectFace,

        SolidPatch              = 5295,
        SolidRuleSurf           = 5296,

        RenderNow               = 5305,
        RenderSendEnvironment   = 5323,
        RenderEditEnvironment   = 5322,
        RenderOptions           = 5794,
        /// <summary>
        /// An alias of RenderNow (5305), so refresh and render now send the same command.
        /// </summary>
        RenderRefresh           = CMenu.RenderNow,
        RenderSendAll           = 5332,
        RenderSendGeometry      = 5333,
        RenderSendLights        = 5303,
        RenderSendView          = 5304,
        RenderQualFlat          = 5309,
        RenderQualGouraud       = 5310,
        RenderQualPhong         = 5311,
        RenderQualPreview       = 5312,
        RenderQualFull          = 5313,
        RenderQualRTPreview     = 5325,
        RenderQualRTFull        = 5326,
        RenderDefaultLight      = 5331,
        RenderMatSubs           = 5375,
        RenderPrint             = 5376,
        RenderSaveAs            = 5320,
        RenderToFile            = 5330,
        /// <summary>
        /// RenderEnv and ViewRenderEnv both reference RenderEditEnvironment and resolve to 5322.
        /// </summary>
        RenderEnv               = CMenu.RenderEditEnvironment,

        /// <summary>
        /// The view section mixes values from many parts of the range. Window3D members further
        /// down refer back to these by name, so renumbering one here also changes its Window3D
        /// alias.
        /// </summary>
        ViewHideModeDoFrontClip = 5400,
        ViewHideOptFrontClipPoint = 5401,
        ViewHideModeWireline    = 5291,
        ViewHideModeHideDotted  = 5179,
        ViewHideModeHide        = 5178,
        ViewHideModeShaded      = 5461,
        ViewHideModeShadeWithEdges = 5643,
        ViewSectionClipNone     = 5585,
        ViewSectionClipPlane    = 5586,
        ViewSectionClipCube     = 5587,
        ViewSectionClipOptions  = 5584,
        ViewSectionAlignView    = 5582,
        /// <summary>
        /// Smooth100, Smooth50 and Smooth0 are numbered in descending order of percentage, 5485 to
        /// 5487.
        /// </summary>
        ViewHideOptSmooth100    = 5485,
        ViewHideOptSmooth50     = 5486,
        ViewHideOptSmooth0      = 5487,
        ViewHideOptShowIntersect = 5497,
        ViewRedraw              = 5234,
        ViewUpdateThumb         = 5625,
        ViewSave                = 5244,
        ViewRestore             = 5228,
        ViewNew                 = 5419,
        ViewDuplicate           = 5439,
        ViewNewSection          = 5677,
        ViewPrevious            = 5364,
        ViewNext                = 5521,
        View2d                  = 5648,
        View3d                  = 5649,
        ViewPrintLayout         = 5650,
        ViewExpand              = 5442,
        ViewZoomReset           = 5583,
        ViewZoomRect            = 5365,
        ViewZoomInOut           = 5449,
        ViewZoomIn              = 5368,
        ViewZoomOut             = 5369,
        ViewZoomToSel           = 5440,
        ViewZoomExtents         = 5363,
        ViewCentre              = 5366,
        ViewAxesXY              = 5286,
        ViewAlignAxes           = 5533,
        ViewAdvanceZoom         = 5765,
        ViewFieldOfView         = 5772,
        ViewSlide               = 5769,
        ViewOrbit               = 5768,
        ViewPanTilt             = 5771,
        ViewWalk                = 5770,
        ViewDrawingStyle        = 5824,
        ViewNudgeParams         = 5572,
        /// <summary>
        /// The nudge direction IDs are 5543–5548 in the order Up, Down, Left, Right, Forward, Back,
        /// which is not the order they are declared in.
        /// </summary>
        ViewNudgeLeft           = 5545,
        ViewNudgeRight          = 5546,
        ViewNudgeUp             = 5543,
        ViewNudgeDown           = 5544,
        ViewNudgeForward        = 5547,
        ViewNudgeBack           = 5548,
        ViewNudgeAdvModel       = 5552,
        ViewNudgeAdvSel         = 5553,
        ViewNudgeSwing          = 5540,
        ViewNudgeWalk           = 5541,
        ViewNudgeSlide          = 5542,
        ViewSimplifyLights      = 5773,
        ViewQuality             = 5224,
        ViewBlackAndWhite       = 5709,
        ViewRenderEnv           = CMenu.RenderEditEnvironment,
        ViewSaveAxes            = 5808,
        ViewRestoreAxes         = 5809,

        /// <summary>
        /// This is the same literal as FileCatalog. See the note there.
        /// </summary>
        WindowOrganizer         = 5122,
        WindowViewParam         = 5536,
        WindowNavigate          = 5516,
        WindowMiniEdit          = 5517,
        WindowDialog            = 5133,
        /// <summary>
        /// An alias of QueryDetails (5225).
        /// </summary>
        WindowQuery             = CMenu.QueryDetails,
        WindowProperties        = 5229,
        WindowToolbar           = 5273,
        /// <summary>
        /// The profile slots 1 to 10 are consecutive, 5814–5823, so slot n is WindowProfileSelect1
        /// + (n − 1). For example, slot 10 is 5814 + 9 = 5823. The More, SaveAs and Delete members
        /// count downward below that run.
        /// </summary>
        WindowProfileSelect1    = 5814,
        WindowProfileSelect2    = 5815,
        WindowProfileSelect3    = 5816,
        WindowProfileSelect4    = 5817,
        WindowProfileSelect5    = 5818,
        WindowProfileSelect6    = 5819,
        WindowProfileSelect7    = 5820,
        WindowProfileSelect8    = 5821,
        WindowProfileSelect9    = 5822,
        WindowProfileSelect10   = 5823,
        WindowProfileSelectMore = 5813,
        WindowProfileSaveAs     = 5812,
        WindowProfileDelete     = 5811,
        WindowBottom            = 5362,
        WindowTileHorz          = 57651,
        WindowTileVert          = 57652,
        WindowCascade           = 57650,
        WindowArrange           = 57649,
        /// <summary>
        /// From here to WindowCentre the Window members are references to the View members, each
        /// giving a second name for the same ID.
        /// </summary>
        WindowRedraw            = CMenu.ViewRedraw,
        WindowNewView           = CMenu.ViewNew,
        WindowViewDuplicate     = CMenu.ViewDuplicate,
        WindowSaveView          = CMenu.ViewSave,
        /// <summary>
        /// SaveViewAs has a value of its own. It is not an alias of ViewSave.
        /// </summary>
        WindowSaveViewAs        = 5796,
        WindowRecallView        = CMenu.ViewRestore,
        WindowPrevious          = CMenu.ViewPrevious,
        WindowExpand            = CMenu.ViewExpand,
        WindowZoomExtents       = CMenu.ViewZoomExtents,
        WindowZoomInOut         = CMenu.ViewZoomInOut,
        WindowZoomIn            = CMenu.ViewZoomIn,
        WindowZoomOut           = CMenu.ViewZoomOut,
        WindowZoomRect          = CMenu.ViewZoomRect,
        WindowZoomToSel         = CMenu.ViewZoomToSel,
        WindowCentre            = CMenu.ViewCentre,
        /// <summary>
        /// This repeats ViewQuality's literal 5224 rather than referencing it, so the two must be
        /// kept equal by hand.
        /// </summary>
        WindowQuality           = 5224,
        Window2D3D              = 5367,
        Window3DViewXY          = CMenu.ViewAxesXY,
        Window3DProjection      = 5222,
        Window3DEye             = 5160,
        Window3DLook            = 5425,
        Window3DLineOfSight     = 5426,
        /// <summary>
        /// The Window3D members reference the ViewHide members. The one exception is Shade With
        /// Edges, which has no Window3D alias.
        /// </summary>
        Window3DFrontClipPoint  = CMenu.ViewHideOptFrontClipPoint,
        Window3DWireline        = CMenu.ViewHideModeWireline,
        Window3DDoFrontClip     = CMenu.ViewHideModeDoFrontClip,
        Window3DHideDotted      = CMenu.ViewHideModeHideDotted,
        Window3DHide            = CMenu.ViewHideModeHide,
        Window3DShaded          = CMenu.ViewHideModeShaded,
        Window3DHideIntersect   = CMenu.ViewHideOptShowIntersect,
        Window3DSmooth0         = CMenu.ViewHideOptSmooth0,
        Window3DSmooth50        = CMenu.ViewHideOptSmooth50,
        Window3DSmooth100       = CMenu.ViewHideOptSmooth100,

        HelpTopics              = 57667,
        HelpContext             = 57669,
        /// <summary>
        /// This value lies outside both the 5xxx and the 57xxx ranges.
        /// </summary>
        HelpWeb                 = 32806,
        HelpCheckForUpdates     = 5797,
        HelpAbout               = 5101,

        /// <summary>
        /// The Hidden IDs use the 7xxx range and have no visible menu entry here.
        /// </summary>
        HiddenImply             = 7180,
        HiddenSelect            = 7248,
        HiddenApiActive         = 7221,

        OrganizerCloneWindows       = 5447,
        OrganizerDefAlias           = 5618,
        OrganizerEditDelete         = 5638,
        OrganizerEditCopy           = 5637,
        OrganizerEditPaste          = 5636,
        OrganizerEditStyle          = 5624,
        OrganizerExportLayers       = 5617,
        OrganizerExportWindows      = 5613,
        OrganizerFindLayers         = 5632,
        OrganizerFindWindows        = 5631,
        /// <summary>
        /// This value lies in the 8xxx range, apart from the other Organizer IDs.
        /// </summary>
        OrganizerInstanceObject     = 8040,
        OrganizerInsertObjectFrom   = 5634,
        OrganizerNewStyle           = 5621,
        OrganizerNewStyleLike       = 5622,
        OrganizerOpenStyleFile      = 5623,
        OrganizerObjectInsert       = CMenu.ObjectInsert,
        OrganizerOpen               = 5600,
        OrganizerOpenForEdit        = 5635,
        OrganizerRename             = 5598,
        OrganizerRenameSpecial      = 5604,
        /// <summary>
        /// 5150 sits among values used by the Edit group. Check for a collision before renumbering.
        /// </summary>
        OrganizerMakeDefaultSavedView       = 5150,
        /// <summary>
        /// This shares 5130 with SolidConsTaper.
        /// </summary>
        OrganizerShowSavedView      = 5130,
        OrganizerWndPrincipal       = 5602,

        /// <summary>
        /// The value 1000 lies well below every other command range.
        /// </summary>
        OrganizerPreview        = 1000,
        OrganizerDeleteWindows  = 5612,
        OrganizerSaveAllLayers  = 5614,
        OrganizerDisownAllLayers = 5615,
        OrganizerDeleteLayers   = 5616,
        OrganizerCStyleNew      = 5627,
        OrganizerLStyleNew      = 5629,
        OrganizerMStyleNew      = 5630,
        OrganizerIStyleNew      = 5628,
        OrganizerAStyleNew      = 5626,
        /// <summary>
        /// An alias of FileWindowNew (5588).
        /// </summary>
        OrganizerWindowNew      = CMenu.FileWindowNew,

        /// <summary>
        /// 5131 sits between ConsCircleRPP-era values and PlaceholderButton, so take care if
        /// anything is inserted near it.
        /// </summary>
        PlaceholderButton       = 5131,

        /// <summary>
        /// The indicator IDs are in the 11xx range, separate from the menu commands. They pair with
        /// the InfoBar options Z lock, hover highlight and snap guides.
        /// </summary>
        IndicatorZEqualsZero    = 1132,
        IndicatorHoverHighlight = 1135,
        IndicatorEnableSnapGuides = 1152
    }

    /// <summary>
    /// Contains the constant for menu item used for determination of clash.
    /// </summary>
    [Serializable]
    public enum Clash
    {
        /// <summary>
        /// No clash checking
        /// </summary>
        None = 1,

        /// <summary>
        /// Do not allow clash
        /// </summary>
        Touch,

        /// <summary>
        /// Only outline must not clash
        /// </summary>
        Intersect,

        /// <summary>
        /// Only prim outline must not be contained inside current
        /// </summary>
        PrimInCur,

        /// <summary>
        /// Only prim outline must not contain any part of current
        /// </summary>
        CurInPrim
    }

    /// <summary>
    /// Contains application setting preferences regarding file import.
    /// </summary>
    [Serializable]
    public enum ConfirmFileImport
    {
        /// <summary>
        /// Ask the operation is canceled or try anyway
        /// </summary>
        Prompt = 1,

        /// <summary>
        /// Force the import and do not complain
        /// </summary>
        AcceptClash,

        /// <summary>
        /// Cancel the operation.
        /// </summary>
        FailOnClash
    }

    /// <summary>
    /// Defines the format of the DXF file.
    /// </summary>
    [Serializable]
    public enum DXFVersion
    {
        /// <summary>
        /// Dxf file for AutoCAD 12
        /// </summary>
        AutoCAD12 = 0,

        /// <summary>
        /// Dxf file for AutoCAD 13
        /// </summary>
        AutoCAD13,

        /// <summary>
        /// Dxf file for AutoCAD 14
        /// </summary>
        AutoCAD14,

        /// <summary>
        /// Dxf file for AutoCAD 2000
        /// </summary>
        AutoCAD2000,

        /// <summary>
        /// Dxf file for AutoCAD 2004
        /// </summary>
        AutoCAD2004,

        /// <summary>
        /// Dxf file for AutoCAD 2005
        /// </summary>
        AutoCAD2005,

        /// <summary>
        /// Dxf file for AutoCAD 2007
        /// </summary>
        AutoCAD2007
    }

    /// <summary>
    /// Defines the heirarchy level of the drawing level being displayed. 
    /// </summary>
    [Serializable]
    [Flags]
    public enum Detail
    {
        /// <summary>
        /// Include line data
        /// </summary>
        Line = 1,

        /// <summary>
        /// Include text data
        /// </summary>
        Text = 2,

        /// <summary>
        /// Include the Selection Mask data
        /// </summary>
        Sel = 4,

        /// <summary>
        /// Include photo data
        /// </summary>
        Photo = 8,

        /// <summary>
        /// Solids are displayed in solid colour
        /// </summary>
        SmoothFadeSolid = 0,

        /// <summary>
        /// Surfaces fade into the background towards the eyepoint
        /// </summary>
        SmoothFadeFade = 128,

        /// <summary>
        /// Surfaces are omitted
        /// </summary>
        SmoothFadeOmit = 256
    }

    /// <summary>
    /// Specifies the type of document being accessed.
    /// </summary>
    [Serializable]
    public enum DocViewType
    {
        /// <summary>
        /// An integrated drawing document.
        /// </summary>
        Drawing = 1,

        /// <summary>
        /// A project.
        /// </summary>
        Project,

        /// <summary>
        /// A renderer instance.
        /// </summary>
        Renderer,

        /// <summary>
        /// A raw man file.
        /// </summary>
        ManFile
    }

    /// <summary>
    /// Specifies the forms of docking.
    /// </summary>
    [Serializable]
    public enum Docking
    {
        /// <summary>
        /// The toolbar is docked at the top of the application window.
        /// </summary>
        Top,
        /// <summary>
        /// The toolbar is docked at the bottom of the application window.
        /// </summary>
        Bottom,
        /// <summary>
        /// The toolbar is docked on the left of the application window.
        /// </summary>
        Left,
        /// <summary>
        /// The toolbar is docked on the right of the application window.
        /// </summary>
        Right,
        /// <summary>
        /// The toolbar is undocked.
        /// </summary>
        Floating = -1
    }

    /// <summary>
    /// Specifies how primitives intersect the drag fence in a quick edit move.
    /// </summary>
    [Serializable]
    public enum DragFence
    {
        /// <summary>
        /// All primitives will be purged (rejected) in a move operation.
        /// </summary>
        Ignore = 0,
        /// <summary>
        /// Any primitive that intersects the fence will have all their vertices moved.
        /// </summary>
        WholeItems = 1,
        /// <summary>
        /// Allows cuts through primitives.
        /// </summary>
        PrimitiveVertices
    }

    /// <summary>
    /// Specifies the status of the fence.
    /// </summary>
    [Serializable]
    public enum FenceStatus
    {
        /// <summary>
        /// No errors occured.
        /// </summary>
        OK = 1,
        /// <summary>
        /// The primitive will be purged if the operation proceeds
        /// </summary>
        Purged,
        /// <summary>
        /// The operation has been escaped.
        /// </summary>
        Escaped,
    }
        
    /// <summary>
    /// Defines  the object linkage scheme for find operations.
    /// </summary>
    [Serializable]
    [Flags]
    public enum FindObject
    {
        /// <summary>
        /// Match only objects that DO NOT have LayLink(s)
        /// </summary>
        ByLayLink = 0x0,

        /// <summary>
        /// Match only objects that DO have LayLink(s)
        /// </summary>
        ByLayName = 0x1,

        /// <summary>
        /// Match only objects that DO NOT have ObjLink(s)
        /// </summary>
        ByObjLink = 0x0,

        /// <summary>
        /// Match only objects that DO have ObjLink(s)
        /// </summary>
        ByObjName = 0x2
    }

    /// <summary>
    /// Specifies the mode of grid.
    /// <para>The mode can be either off, or on, where if on the grid display can be visible or invisible.</para>
    /// </summary>
    [Serializable]
    public enum GridStatus
    {
        /// <summary>
        /// The grid is turned off.
        /// </summary>
        Off,
        /// <summary>
        /// The grid is turned on and in the visible mode.
        /// </summary>
        On,
        /// <summary>
        /// The grid is turned on and in the invisible mode.
        /// </summary>
        OnInvisible
    }

    /// <summary>
    /// Specifies the line style of guideline.
    /// <para>The style is different based on whether guideline is represented by dot, dash, long dash, or solid line.</para>
    /// </summary>
    [Serializable]
    public enum GuideStyle
    {
        /// <summary>
        /// The guideline is represented by dots.
        /// </summary>
        DrawDot = 2,
        /// <summary>
        /// The guideline is represented by a dash.
        /// </summary>
        DrawDash,
        /// <summary>
        /// The guideline is represented by a long dash.
        /// </summary>
        DrawLDash,
        /// <summary>
        /// The guideline is represented by a solid line.
        /// </summary>
        DrawSolid
    }

    /// <summary>
    /// Specifies how 3D primitives are removed.
    /// </summary>
    [Serializable]
    public enum HideMode
    {
        /// <summary>
        /// Hidden primitives are removed.
        /// </summary>
        Hidden = 0,
        /// <summary>
        /// Hidden primitives are drawn as dotted lines.
        /// </summary>
        Dotted,
        /// <summary>
        /// All primitives are drawn as dotted lines.
        /// </summary>
        Wireline,
        /// <summary>
        /// Opaque faces will be filled with the object colour using the current illumination style.
        /// </summary>
        Shaded = 0x4,
        /// <summary>
        /// Opaque faces will be filled with the object colour and edges with the LStyle using the current illumination style.
        /// </summary>
        ShadedEdges = 0xe,
    }

    /// <summary>
    /// Specifies the types of geometry which can be hit.
    /// </summary>
    [Serializable]
    [Flags]
    public enum HitGeometry
    {
        /// <summary>
        /// The geometry is a position in 3D space.
        /// </summary>
        Position = 0x00001,
        /// <summary>
        /// The geometry is a free point in 3D space.
        /// </summary>
        Free = 0x00003,
        /// <summary>
        /// The geometry is a layer.
        /// </summary>
        Layer = 0x00004,
        /// <summary>
        /// The geometry is an object.
        /// </summary>
        Obj = 0x0000C,
        /// <summary>
        /// The geometry is a primitive.
        /// </summary>
        Primitive = 0x0001C,
        /// <summary>
        /// The geometry is a primitive from a line style
        /// </summary>
        LinePrimitive = 0x0003C,
        /// <summary>
        /// The geometry is a primitive from a drawn text element
        /// </summary>
        TextPrimitive = 0x0005C,
        /// <summary>
        /// The geometry is a primitive from a solid
        /// </summary>
        ClumpPrimitive = 0x0009C,
        /// <summary>
        /// The geometry is a primitive from a raster
        /// </summary>
        RasterPrimitive = 0x000011C,
        /// <summary>
        /// The geometry is a primitive from an OLE object
        /// </summary>
        OlePrimitive = 0x000021C,
        /// <summary>
        /// The geometry is a primitive from an external photo object
        /// </summary>
        PhotoPrimitive = 0x000041C,
        /// <summary>
        /// The geometry is a vertex from a line style.
        /// </summary>
        LineVertexNumber = 0x0000083D,
        /// <summary>
        /// The geometry is a segment from a line style.
        /// </summary>
        LineSegmentNumber = 0x000103C,
        /// <summary>
        /// The geometry is a position on the segment from a line style.
        /// </summary>
        LineSegmentPosition = 0x000303D,
        /// <summary>
        /// The geometry is a vertex from a text element.
        /// </summary>
        TextJustification = 0x000405D,
        /// <summary>
        /// The geometry is a vertex from a solid.
        /// </summary>
        ClumpVertexNumber = 0x000809D,
        /// <summary>
        /// The geometry is an edge from a solid.
        /// </summary>
        ClumpEdgeNumber = 0x001009C,
        /// <summary>
        /// The geometry is a face from a solid.
        /// </summary>
        ClumpFaceNumber = 0x002009C,
        /// <summary>
        /// The geometry is an edge position from a solid.
        /// </summary>
        ClumpEdgePosition = 0x005009D,
        /// <summary>
        /// The geometry is a face position from a solid.
        /// </summary>
        ClumpFacePosition = 0x00a009D,
        /// <summary>
        /// The geometry is a vertex from a raster.
        /// </summary>
        RasterVertexNumber = 0x0010011D,
        /// <summary>
        /// The geometry is a segment from a raster
        /// </summary>
        RasterSegmentNumber = 0x0020011C,
        /// <summary>
        /// The geometry is a position on a segment from a raster
        /// </summary>
        RasterSegmentPosition = 0x0060011D,
        /// <summary>
        /// The geometry is a vertex from an OLE object
        /// </summary>
        OleVertexNumber = 0x0080021D,
        /// <summary>
        /// The geometry is a segment from an OLE object
        /// </summary>
        OleSegmentNumber = 0x0100021C,
        /// <summary>
        /// The geometry is a position on a segment from an OLE object
        /// </summary>
        OleSegmentPosition = 0x0300021D,
        /// <summary>
        /// the geometry is a vertex from an external photo object
        /// </summary>
        PhotoVertexNumber = 0x0400041D,
        /// <summary>
        /// The geometry is a segment from an external photo object
        /// </summary>
        PhotoSegmentNumber = 0x0800041C,
        /// <summary>
        /// The geometry is a position on a segment from an external photo object
        /// </summary>
        PhotoSegmentPosition = 0x1800041D,
        /// <summary>
        /// The geometry is a position on an external photo object
        /// </summary>
        PhotoContentPosition = 0x2000041D
    }

    /// <summary>
    /// Specifies the hit radius mode.
    /// </summary>
    [Serializable]
    public enum HitRadius
    {
        /// <summary>
        /// Uses the current value of the system standard.
        /// </summary>
        Standard = 0,
        /// <summary>
        /// Uses the current value of the radius specified by the user.
        /// </summary>
        User = 1
    }

    /// <summary>
    /// Specifies the Z=0 lock, clashing mode, hover hightlight option, and snap guides option.
    /// </summary>
    [Serializable]
    public enum InfoBar
    {
        /// <summary>
        /// Z=0 lock.
        /// </summary>
        ZLock = 1,
        /// <summary>
        /// Clash Mode.
        /// </summary>
        SetEdit = 2,
        /// <summary>
        /// Hover hightlight.
        /// </summary>
        HoverHighlight = 3,
        /// <summary>
        /// Snap guides
        /// </summary>
        SnapGuides = 4
    }

    /// <summary>
    /// Specifies the material substitution.
    /// </summary>
    [Serializable]
    public enum MatSubs
    {
        /// <summary>
        /// No material subsistion is done.
        /// </summary>
        Off,
        /// <summary>
        /// Material subsistion is done.
        /// </summary>
        On
    }

    /// <summary>
    /// Defines the name assist level.
    /// </summary>
    [Serializable]
    public enum NameAssist
    {
        /// <summary>
        /// Enforce object naming convention.
        /// </summary>
        Enforce = 0,
        /// <summary>
        /// Enforce object convention but warn within a dialog.
        /// </summary>
        Warn,
        /// <summary>
        /// No object naming convention.
        /// </summary>
        Ignore
    }

    /// <summary>
    /// Defines the nudge parameter
    /// </summary>
    [Serializable]
    public enum NudgeParam
    {
        /// <summary>
        /// Use the percentage of the view.
        /// </summary>
        MovePercent = 1,
        /// <summary>
        /// Use the distance.
        /// </summary>
        MoveDistance = 2
    }

    /// <summary>
    /// Specifies the overall selection state of an object.
    /// </summary>
    [Serializable]
    public enum ObjectSelected
    {
        /// <summary>
        /// No primitives in the object are selected and not forbidden.
        /// </summary>
        No = 0,
        /// <summary>
        /// Every primitive in the object is selected and not forbidden, and there are no forbidden primitives in the object.
        /// </summary>
        Yes=1,
        /// <summary>
        /// The obect is non-empty but not fully selected.
        /// </summary>
        Partly=2,
    }

    /// <summary>
    /// Defines the OLE object link type.
    /// </summary>
    [Serializable]
    public enum OleType
    {
        /// <summary>
        /// The OLE object is a MicroGDS embedded object.
        /// </summary>
        Embedded = 0,
        /// <summary>
        /// The OLE object is a link to an OLE source document.
        /// </summary>
        Link = 1,
        /// <summary>
        /// The OLE object is a MicroGDS static object.
        /// </summary>
        Static = 2
    }

    /// <summary>
    /// Specifies bits for pre-opening IMPLEMENT default windows.
    /// </summary>
    [Serializable]
    [Flags]
    public enum OptWindow
    {
        /// <summary>
        /// Open the Query window on startup.
        /// </summary>
        Query = 1,
        /// <summary>
        /// Open the Dialog window on startup.
        /// </summary>
        Dialog = 2,
        /// <summary>
        /// Open the Toolbar window on startup.
        /// </summary>
        ToolBar = 4,
        /// <summary>
        /// Open the View parameters window on startup.
        /// </summary>
        ViewParam = 32,
        /// <summary>
        /// Open the Navigation window on startup.
        /// </summary>
        Navigate = 64,
        /// <summary>
        /// Open the Organizer window on startup.
        /// </summary>
        Organizer = 128,
        /// <summary>
        /// Open the Miniwindow editor on startup.
        /// </summary>
        MiniWindowEditor = 256,
        /// <summary>
        /// Open the Properties window on startup.
        /// </summary>
        Properties = 512
    }

    /// <summary>
    /// Specifies the paper orientation modes. 
    /// </summary>
    [Serializable]
    public enum PaperOrient
    {
        /// <summary>
        /// Prints across the short dimension of the paper.
        /// </summary>
        Portrait = 1,
        /// <summary>
        /// Prints across the long dimension of the paper. 
        /// </summary>
        Landscape = 2
    }

    /// <summary>
    /// Defines the choice for the paste format in the OLE IDataObject.
    /// </summary>
    [Serializable]
    public enum PasteFormat
    {
        /// <summary>
        /// The data is in the OLE embed format.
        /// </summary>
        OleEmbed = 1,
        /// <summary>
        /// The data is in the OLE icon embedded format.
        /// </summary>
        OleEmbedIcon = 2,
        /// <summary>
        /// The data is in the OLE link format.
        /// </summary>
        OleLink = 3,
        /// <summary>
        /// The data is in the OLE link icon format.
        /// </summary>
        OleLinkIcon = 4,
        /// <summary>
        /// The data is a metafile format.
        /// </summary>
        Metafile = 5,
        /// <summary>
        /// The data is a DIB image format.
        /// </summary>
        DIB = 6,
        /// <summary>
        /// The data is a DDE format.
        /// </summary>
        DdeLink = 7,
        /// <summary>
        /// The data is in the microGDS MAN file format.
        /// </summary>
        MicroGDS = 8,
        /// <summary>
        /// The data is in text format.
        /// </summary>
        Text = 9,
        /// <summary>
        /// The data is in a linked data format.
        /// </summary>
        LinkedData = 10,
        /// <summary>
        /// The data is in the HTML text format.
        /// </summary>
        HtmlText = 11,
        /// <summary>
        /// The data is metafile picture format.
        /// </summary>
        MetafilePicture = 12
    }

    /// <summary>
    /// Defines the settings for the photo editing preferences.
    /// </summary>
    [Serializable]
    public enum PhStat
    {
        /// <summary>
        /// Work in the Edit mode
        /// </summary>
        Editable = 1,
        /// <summary>
        /// Work in the Hit mode
        /// </summary>
        Hittable,
        /// <summary>
        /// Work with the photo visible
        /// </summary>
        Visible,
        /// <summary>
        /// Work with the photo invisible
        /// </summary>
        Invisible
    }

    /// <summary>
    /// Defines the preferences for keeping aspect ratio during replacement of photos.
    /// </summary>
    [Serializable]
    public enum PhotoKeep
    {
        /// <summary>
        /// Maintains the original diagonal, versus width.
        /// </summary>
        Diagonal,
        /// <summary>
        /// Maintains the original width.
        /// </summary>
        Width,
        /// <summary>
        /// Maintains the original height.
        /// </summary>
        Height,
        /// <summary>
        /// Maintains both the original width and height.
        /// </summary>
        Both
    }

    /// <summary>
    /// Specifies whether a primitive lies inside or outside a polygon.
    /// </summary>
    [Serializable]
    public enum PolyTest
    {
        /// <summary>
        /// Specifies that the primitive is inside the polygon.
        /// </summary>
        In = 1,
        /// <summary>
        /// Specifies that the primitive is outside the polygon.
        /// </summary>
        Out
    }

    /// <summary>
    /// Specifies the modes for mouse scroller interactions.
    /// </summary>
    [Serializable]
    public enum PrefViewControl
    {
        /// <summary>
        /// Switch from 2D to 3D
        /// </summary>
        Toggle2D3D = 1,

        /// <summary>
        /// Change the window view to the expanded state
        /// </summary>
        ExpandedView,

        /// <summary>
        /// Send the current window view to the back
        /// </summary>
        SendToBack,

        /// <summary>
        /// Redefine the view by defining the window corners
        /// </summary>
        ZoomRectangle = 5,

        /// <summary>
        /// Zoom in on the current view
        /// </summary>
        ZoomIn,

        /// <summary>
        /// Zoom out on the current view
        /// </summary>
        ZoomOut,

        /// <summary>
        /// Redraw the selected objects on current view
        /// </summary>
        DrawSelection,

        /// <summary>
        /// Redraw extents of all objects on current view
        /// </summary>
        DrawExtents,

        /// <summary>
        /// Change the view center in 2D
        /// </summary>
        ChangeCentre,

        /// <summary>
        /// Switch between XY and non-XY in 2D mode
        /// </summary>
        AxesXY,

        /// <summary>
        /// Go to the previous window view setting
        /// </summary>
        Previous,

        /// <summary>
        /// Go to the next window view setting
        /// </summary>
        Next,

        /// <summary>
        /// Create a new window with the current view
        /// </summary>
        New,

        /// <summary>
        /// Save the current view
        /// </summary>
        Save,

        /// <summary>
        /// Restore the previously saved view to the window
        /// </summary>
        Restore,

        /// <summary>
        /// Aligns normal to view or sets the view to default
        /// </summary>
        AlignSetAxes,

        /// <summary>
        /// Set isometric drawing properties, twist clockwise
        /// </summary>
        ZoomBar = 29,

        /// <summary>
        /// Set isometric drawing properties, tilt away from viewer
        /// </summary>
        HScroll,

        /// <summary>
        /// Set isometric drawing properties, tilt toward viewer
        /// </summary>
        VScroll,

        /// <summary>
        /// Rotates 3D view around Z axis
        /// </summary>
        Round3D,

        /// <summary>
        /// Zoom in and out 3D view
        /// </summary>
        Wheel3D,

        /// <summary>
        /// Update saved view thumbnails
        /// </summary>
        UpdateThumb,

        /// <summary>
        /// Advanced zoom dialog box
        /// </summary>
        AdvanceZoom,

        /// <summary>
        /// Field of view dialog box
        /// </summary>
        FieldOfView,

        /// <summary>
        /// Slide view
        /// </summary>
        Slide,

        /// <summary>
        /// Orbit view
        /// </summary>
        Orbit,

        /// <summary>
        /// Pan Tilt view
        /// </summary>
        PanTilt,

        /// <summary>
        /// Walk through view
        /// </summary>
        Walk,

        /// <summary>
        /// Save As View
        /// </summary>
        SaveAs,

        /// <summary>
        /// Drawing Style
        /// </summary>
        DrawingStyle
    }

    /// <summary>
    /// Specifies if a primitive is writable or readonly.
    /// </summary>
    [Serializable]
    public enum Primitive
    {
        /// <summary>
        /// The primitive is writable.
        /// </summary>
        Write = 2,
        /// <summary>
        /// The primitive is readonly.
        /// </summary>
        ReadOnly = 1
    }

    /// <summary>
    /// Specifies the printer configuration flag.
    /// </summary>
    [Serializable]
    [Flags]
    public enum PrintFlag
    {
        /// <summary>
        /// The paper orientation is portrait or landscape.
        /// </summary>
        Orient = 1,
        /// <summary>
        ///  The paper size (A0 to A4, Letter, Legal, Ledger).
        /// </summary>
        PaperSz = 2,
        /// <summary>
        ///  The length of the paper in the x direction. (used only if PaperSz = PRINT_USESTD)
        /// </summary>
        Length = 4,
        /// <summary>
        /// The length of the paper in the y direction. (used only if PaperSz = PRINT_USESTD)
        /// </summary>
        Width = 8,
        /// <summary>
        /// The scale factor.
        /// </summary>
        Scale = 16,
        /// <summary>
        /// The number of copies.
        /// </summary>
        Copies = 32,
        /// <summary>
        ///  The paper bin.
        /// </summary>
        DefSrc = 64,
        /// <summary>
        /// The printer resolution.
        /// </summary>
        Quality = 128,
        /// <summary>
        /// Enables the colour output.
        /// </summary>
        Colour = 256,
        /// <summary>
        /// Enables the double sided printing.
        /// </summary>
        Duplex = 512
    }

    /// <summary>
    /// Defines the geometric models available to display a two dimensional drawing.
    /// <para> The models which provide three dimensional views are ortho, isometric, dimetric, trimetric, plano, cabinet, or cavalier.</para>
    /// </summary>
    [Serializable]
    public enum Proj
    {
        /// <summary>
        /// A 2D view.
        /// </summary>
        TwoD,
        /// <summary>
        /// An orthographic view.
        /// </summary>
        Ortho,
        /// <summary>
        /// An isometric view.
        /// </summary>
        Iso,
        /// <summary>
        /// A dimetric view.
        /// </summary>
        Dimetric,
        /// <summary>
        /// A trimetric view.
        /// </summary>
        Trimetric,
        /// <summary>
        /// A Plano view.
        /// </summary>
        Plano,
        /// <summary>
        /// A cabinet view.
        /// </summary>
        Cabinet,
        /// <summary>
        /// A cavalier view.
        /// </summary>
        Cavalier,

        // Persp must come last as it starts a new set of views.

        /// <summary>
        /// The main perspective view containing the second and third perspective views.
        /// </summary>
        Persp1 = 101,
        /// <summary>
        /// The second perspective view adjoining the first and third perspective views.
        /// </summary>
        Persp2 = 102,
        /// <summary>
        /// The third perspective view adjoining the first and second perspective views.
        /// </summary>
        Persp3 = 103,
        /// <summary>
        /// Print preview
        /// </summary>
        Print = 500
    }

    /// <summary>
    /// Defines the fixed projective directions available to display a two dimensional drawing.
    /// <para> The projective directions can also specify a free direction.</para>
    /// </summary>
    [Serializable]
    public enum ProjDirn
    {
        /// <summary>
        /// The direction of the view ray is free.
        /// </summary>
        Free,
        /// <summary>
        /// The direction of the view is from a top.
        /// </summary>
        Top = 100,
        /// <summary>
        /// The direction of the view is from the bottom.
        /// </summary>
        Bottom = 200,
        /// <summary>
        /// The direction of the view is from the front.
        /// </summary>
        Front = 10,
        /// <summary>
        /// The direction of the view is from the back.
        /// </summary>
        Back = 20,
        /// <summary>
        /// The direction of the view is from the left side.
        /// </summary>
        Left = 1,
        /// <summary>
        /// The direction of the view is from the right side.
        /// </summary>
        Right = 2,
        /// <summary>
        /// The direction of the view is from the top left front.
        /// </summary>
        TopFrontLeft = 111,
        /// <summary>
        /// The direction of the view is from the top right front.
        /// </summary>
        TopFrontRight = 112,
        /// <summary>
        /// The direction of the view is from the top right back.
        /// </summary>
        TopBackRight = 121,
        /// <summary>
        /// The direction of the view is from the top left back.
        /// </summary>
        TopBackLeft = 122,
        /// <summary>
        /// The direction of the view is from the 41 degrees from X-axis.
        /// </summary>
        X41 = 230,
        /// <summary>
        /// The direction of the view is from the 41 degrees from Y-axis.
        /// </summary>
        Y41 = 231,
        /// <summary>
        /// The direction of the view is from the 60 degrees from X-axis.
        /// </summary>
        X60 = 240,
        /// <summary>
        /// The direction of the view is from the 60 degrees from Y-axis.
        /// </summary>
        Y60 = 241,
        /// <summary>
        /// The direction of the view is from the 45 degrees from X and Y axes.
        /// </summary>
        XY45 = 242
    }

    /// <summary>
    /// Defines options regarding drawing style for each primitive.
    /// </summary>
    [Serializable]
    [Flags]
    public enum Quality
    {
        /// <summary>
        /// Display the splines in each line.
        /// </summary>
        Line = 1,
        /// <summary>
        /// Use the normal stroke font for text
        /// </summary>
        Text = 2,
        /// <summary>
        /// Display the chosen line for selection
        /// </summary>
        Sel = 4,
        /// <summary>
        /// Draw the overlay image
        /// </summary>
        Photo = 8,
        /// <summary>
        /// Mask for detail bits
        /// </summary>
        DetailMask = Line | Text | Sel | Photo,

        //The following define the geometry type of all windows
        /// <summary>
        /// 2D drawing (Orthographic projection)
        /// </summary>
        TwoD = 0x40,
        /// <summary>
        /// Perspective projection
        /// </summary>
        Perspective = 0x80,

        // Projection
        /// <summary>
        /// Isometric, use default dirn.
        /// </summary>
        PrjIso = 0x0,
        /// <summary>
        /// Dimetric, direction X is given.
        /// </summary>
        PrjDiX = 0x100,
        /// <summary>
        /// Dimetric, direction Y is given.
        /// </summary>
        PrjDiY = 0x200,
        /// <summary>
        /// Plano, direction X is given.
        /// </summary>
        PrjPlanoX = 0x300,
        /// <summary>
        /// Plano, direction Y is given.
        /// </summary>        
        PrjPlanoY = 0x400,
        /// <summary>
        /// Cabinet
        /// </summary>
        PrjCabinet = 0x500,
        /// <summary>
        /// Cavalier
        /// </summary>
        PrjCavalier = 0x600,
        /// <summary>
        /// Trimetric
        /// </summary>
        PrjTri = 0x700,
        /// <summary>
        /// Projection mask (equals to PROJ_TRI)
        /// </summary>
        PrjMask = 0x700,

        // Removal (render only)
        /// <summary>
        /// Wireline.
        /// </summary>
        WireLine = 0x1000,
        /// <summary>
        /// Dashed hidden lines.
        /// </summary>
        HideDotted = 0x2000,
        /// <summary>
        /// No hidden lines.
        /// </summary>
        HideHidden = 0x4000,
        /// <summary>
        /// Shaded solid image
        /// </summary>
        HideShaded = 0x8000,
        /// <summary>
        /// Hide mask (render only)
        /// </summary>
        HideMask = 0xe000
    }

    /// <summary>
    /// Defines the constraints along the plane constraint for arcs.
    /// </summary>
    [Serializable]
    public enum RBandArc
    {
        /// <summary>
        /// The plane containing the ends of the arc.
        /// </summary>
        EEM = 0,
        /// <summary>
        /// The plane defined by the arc itself.
        /// </summary>
        P3 = 1,
        /// <summary>
        /// The plane containing the corners of the parallelogram.
        /// </summary>
        CPP = 2,
        /// <summary>
        /// Unused.
        /// </summary>
        PBP = 3
    }

    /// <summary>
    /// Specifies the type of color conversion for the rendered image.
    /// </summary>
    [Serializable]
    public enum RenderConversion
    {
        /// <summary>
        /// Leave the colors as is.
        /// </summary>
        Colour = 0,
        /// <summary>
        /// Convert the color image to the greyscale.
        /// </summary>
        GreyScale = 1
    }

    /// <summary>
    /// Types of the rendered image orientation.
    /// </summary>
    [Serializable]
    public enum RenderOrient
    {
        /// <summary>
        /// Image is vertically oriented
        /// </summary>
        Portrait = 1,
        /// <summary>
        /// Image is horizontally oriented
        /// </summary>
        Landscape = 0
    }

    /// <summary>
    /// Specifies the different types of rendered image quality.
    /// </summary>
    [Serializable]
    public enum RenderQuality
    {
        /// <summary>
        /// Unknown.
        /// </summary>
        Unknown = 0,
        /// <summary>
        /// Simplified 4 sided hidden surfaces using smooth shading.
        /// </summary>
        Flat = 3,
        /// <summary>
        /// Gouraud shading.
        /// </summary>
        Gouraud = 4,
        /// <summary>
        /// Phong shading.
        /// </summary>
        Phong = 5,
        /// <summary>
        /// Poor quality rendering
        /// </summary>
        Simplified = Gouraud,
        /// <summary>
        /// OpenGL rendering
        /// </summary>
        Preview = 6,
        /// <summary>
        /// Good quality rendering
        /// </summary>
        Good = 7,
        /// <summary>
        /// Best possible quality rendering
        /// </summary>
        Best = 9,
        /// <summary>
        /// OpenGL rendering with shadows
        /// </summary>
        RTPreview = Preview,
        /// <summary>
        /// Phong rendering with shadows
        /// </summary>
        Full = Good,
        /// <summary>
        /// Ray Tracing renderiing with shadows
        /// </summary>
        RTFull = Best
    }

    /// <summary>
    /// Specifes the image size of the rendered image.
    /// </summary>
    [Serializable]
    public enum RenderSize
    {
        /// <summary>
        /// Uses the dimensions of the windows.
        /// </summary>
        Window = 0,
        /// <summary>
        /// Uses the current window width.
        /// </summary>
        WindowWidth = 1,
        /// <summary>
        /// Uses the current window height.
        /// </summary>
        WindowHeight = 2,
        /// <summary>
        /// Uses a user defined size.
        /// </summary>
        Custom = 3,
        /// <summary>
        /// Uses the width of 1280 and height of 1024.
        /// </summary>
        W1280x1024 = 4,
        /// <summary>
        /// Uses the width of 1024 and height of 960.
        /// </summary>
        W1024x960 = 5,
        /// <summary>
        /// Uses the width of 1024 and height of 768.
        /// </summary>
        W1024x768 = 6,
        /// <summary>
        /// Uses the width of 800 and height of 600.
        /// </summary>
        W800x600 = 7,
        /// <summary>
        /// Uses the width of 640 and height of 480.
        /// </summary>
        W640x480 = 8
    }

    /// <summary>
    /// Specifies the right button preferences.
    /// </summary>
    [Serializable]
    public enum RightButton
    {
        /// <summary>
        /// Uses the axes.
        /// </summary>
        Axes = 'A',
        /// <summary>
        /// Uses the box.
        /// </summary>
        Box = 'B',
        /// <summary>
        /// Refer to the centre of the view.
        /// </summary>
        Centre = 'C',
        /// <summary>
        /// Refer to the dot display.
        /// </summary>
        Dot = 'D',
        /// <summary>
        /// Refer to the ends of a Line.
        /// </summary>
        End = 'E',
        /// <summary>
        /// Refer to the vertices or edges of the faces of a solid.
        /// </summary>
        Face = 'F',
        /// <summary>
        /// Refer to the grid.
        /// </summary>
        Grid = 'G',
        /// <summary>
        /// Refer to the internal centres within open shapes.
        /// </summary>
        Inside = 'I',
        /// <summary>
        /// Refer to a line.
        /// </summary>
        Line = 'L',
        /// <summary>
        /// Refer to the mid-points of the segments.  If a solid is active mid of the faces.
        /// </summary>
        Middle = 'M',
        /// <summary>
        /// Refer to the normal to a line or solid.
        /// </summary>
        Normal = 'N',
        /// <summary>
        /// Refer to the origin.
        /// </summary>
        Origin = 'O',
        /// <summary>
        /// Refer to the free position in space.
        /// </summary>
        Point = 'P',
        /// <summary>
        /// Refer to the tangent of a line perpendicular to the line.
        /// </summary>
        Tangent = 'T',
        /// <summary>
        /// Refer to the centres of solid faces.
        /// </summary>
        Vertex = 'V'
    }

    /// <summary>
    /// Defines an enumeration to save file on exiting an application.
    /// </summary>
    [Serializable]
    public enum Save
    {
        /// <summary>
        /// Prompts the user if a file has not been saved since the last edit.
        /// </summary>
        Prompt = 0,
        /// <summary>
        /// Leaves the file unsaved, disowns the layers.
        /// </summary>
        DoNotSave,
        /// <summary>
        /// Prompts the user whether to save the file, or to leave it unsaved.
        /// </summary>
        RequestSave,
        /// <summary>
        /// Leaves the file unsaved but retains their ownership.
        /// </summary>
        DoNotDisown,
    }

    /// <summary>
    /// Modes for object scan for 3D solid selection.
    /// </summary>
    [Serializable]
    public enum ScanMode
    {
        /// <summary>
        /// Solid inside polygon is selected.
        /// </summary>
        In,
        /// <summary>
        /// Solid outside polygon is selected.
        /// </summary>
        Out,
        /// <summary>
        /// Solid on border of polygon is selected.
        /// </summary>
        On,

        /// <summary>
        /// Solid inside polygon with entire mode selected.
        /// </summary>
        Entire=10,
        /// <summary>
        /// Solid inside polygon with entire mode selected.
        /// </summary>
        Area,
        /// <summary>
        /// Solid inside polygon with entire mode selected.
        /// </summary>
        Volume
    }

    /// <summary>
    /// Specifies the scanning state of a polygon for selection.
    /// </summary>
    [Serializable]
    public enum ScanPoly
    {
        /// <summary>
        /// Primitives inside the polygon will be removed.
        /// </summary>
        In,
        /// <summary>
        /// Primitives outside the polygon will be removed.
        /// </summary>
        Out,
        /// <summary>
        /// Primitives necessary to fit the selection area to the outline of the polygon will be removed.
        /// </summary>
        On,
    }

    /// <summary>
    /// Modes for scheduling.
    /// </summary>
    [Serializable]
    public enum Schedule
    {
        /// <summary>
        /// Prompt user if selected.
        /// </summary>
        PromptIfSelected = 0,
        /// <summary>
        /// Use selection.
        /// </summary>
        UseSelection = 1,
        /// <summary>
        /// Ignore selection.
        /// </summary>
        IgnoreSelection = 2
    }

    /// <summary>
    /// Specifies the mode for screen update during hit.
    /// </summary>
    [Serializable]
    public enum ScreenUpdate
    {
        /// <summary>
        /// Autorepaint if update region is large, defer otherwise.
        /// </summary>
        Interactive = 1,
        /// <summary>
        /// Always defer screen update.
        /// </summary>
        Bulk
    }

    /// <summary>
    /// Defines the type: plane or cube section, and the option to remove the section.
    /// </summary>
    [Serializable]
    public enum SectionType
    {
        /// <summary>
        /// Remove the section.
        /// </summary>
        None,
        /// <summary>
        /// Cut into planar pieces.
        /// </summary>
        Plane,
        /// <summary>
        /// Cut into cuboid pieces.
        /// </summary>
        Cube
    }

    /// <summary>
    /// Specifies the selection mode for the object.
    /// </summary>
    [Serializable]
    public enum SelectionMode
    {
        /// <summary>
        /// Selection should be done at an object level.
        /// </summary>
        Obj = 1,
        /// <summary>
        /// Selection should be done at the primitive level.
        /// </summary>
        Prim,
    }

    /// <summary>
    /// Specifies the selection state of the polgyon.
    /// </summary>
    [Serializable]
    public enum SelectionPoly
    {
        /// <summary>
        /// Primitives inside the polygon will be selected.
        /// </summary>
        SelIn,
        /// <summary>
        /// Primitives outside the polygon will be selected.
        /// </summary>
        SelOut,
        /// <summary>
        /// Primitives necessary to fit the selection area to the outline of the polygon will be selected.
        /// </summary>
        SelOn,
        /// <summary>
        /// Primitives inside the polygon will be flipped.
        /// </summary>
        FlipIn,
        /// <summary>
        /// Primitives outside the polygon will be flipped.
        /// </summary>
        FlipOut,
        /// <summary>
        /// Primitives necessary to fit the selection area to the outline of the polygon will be flipped.
        /// </summary>
        FlipOn,
        /// <summary>
        /// Primitives inside the polygon will be added.
        /// </summary>
        AddIn,
        /// <summary>
        /// Primitives outside the polygon will be added.
        /// </summary>
        AddOut,
        /// <summary>
        /// Primitives necessary to fit the selection area to the outline of the polygon will be added.
        /// </summary>
        AddOn,
        /// <summary>
        /// Primitives inside the polygon will be removed.
        /// </summary>
        RemoveIn,
        /// <summary>
        /// Primitives outside the polygon will be removed.
        /// </summary>
        RemoveOut,
        /// <summary>
        /// Primitives necessary to fit the selection area to the outline of the polygon will be removed.
        /// </summary>
        RemoveOn,
        /// <summary>
        /// Primitives inside the polygon will be kept, the rest will be removed.
        /// </summary>
        KeepIn,
        /// <summary>
        /// Primitives outside the polygon will be kept, the rest will be removed.
        /// </summary>
        KeepOut,
        /// <summary>
        /// Primitives necessary to fit the selection area to the outline of the polygon will be kept, the rest will be removed.
        /// </summary>
        KeepOn,
    }

    /// <summary>
    /// Specifies the name of the object to be set.
    /// </summary>
    [Serializable]
    public enum SetNameFacet
    {
        /// <summary>
        /// No object is specified.
        /// </summary>
        None,
        /// <summary>
        /// The first object is specified.
        /// </summary>
        First,
        /// <summary>
        /// The last object is specified.
        /// </summary>
        Last
    }

    /// <summary>
    /// Specifies the different types of selection methods available for setting object name.
    /// </summary>
    [Serializable]
    public enum SetNameType
    {
        /// <summary>
        /// The object name is to be set based on selection of dimension elements.
        /// </summary>
        Dimension,
        /// <summary>
        /// The object name is to be set based on selection of hatched faces.
        /// </summary>
        Hatch
    }

    /// <summary>
    /// Specifies whether displaying the intersection graffiti line.
    /// </summary>
    [Serializable]
    [Flags]
    public enum ShowGraffiti
    {
        /// <summary>
        ///  Display the intersection lines.
        /// </summary>
        IntersectionLines = 64
    }

    /// <summary>
    /// Specifies the deletion mode for slicing.
    /// </summary>
    [Serializable]
    public enum Slice
    {
        /// <summary>
        /// Remove nothing.
        /// </summary>
        DelNone = 0,
        /// <summary>
        /// Remove those above the plane.
        /// </summary>
        DelAbove = 1,
        /// <summary>
        /// Remove those below the plane.
        /// </summary>
        DelBelow = 2,
        /// <summary>
        /// Remove both above and below the plane.
        /// </summary>
        DelBetween = 3
    }

    /// <summary>
    /// Specifies whether displaying the smoothing edges in fade or without face fade.
    /// </summary>
    [Serializable]
    public enum SmoothFade
    {
        /// <summary>
        /// Display smoothing edges without face fading.
        /// </summary>
        Solid = 0,
        /// <summary>
        /// Display smoothing edges with face fading.
        /// </summary>
		Fade = 1,
        /// <summary>
        /// Omit all smoothing edges.
        /// </summary>
        Omit = 2
    }

    /// <summary>
    /// Specifies the snap mode.
    /// </summary>
    [Serializable]
    public enum Snap
    {
        /// <summary>
        /// No snap to solids.
        /// </summary>
        Solid = - (Snap.SESolid),
        /// <summary>
        /// No snap to clumps.
        /// </summary>
        Clump = - (Snap.SEClump),
        /// <summary>
        /// No snap to allowed objects.
        /// </summary>
        AllowList = - (Snap.SEAllowList),
        /// <summary>
        /// Each "no snap" member is the negation of its matching SE member, so the two sets never
        /// overlap and the sign alone tells them apart. The SE chain counts up by SEText (1):
        /// SELine 2, SEPrimitive 3, SEVertex 4, SECloseLine 5. That makes ClosedLine -5. C# allows
        /// a member to refer to one declared further down as long as the references do not form a
        /// cycle. If an SE member is reordered or renumbered, every member that follows it in the
        /// chain moves too, and so does its negated partner.
        /// </summary>
        ClosedLine = - (Snap.SECloseLine),
        /// <summary>
        /// No snap to vertices.
        /// </summary>
        Vertex = - (Snap.SEVertex),
        /// <summary>
        /// No snap to primitives.
        /// </summary>
        Primitive = - (Snap.SEPrimitive),
        /// <summary>
        /// No snap to line.
        /// </summary>
        Line = - (Snap.SELine),
        /// <summary>
        /// No snap to texts.
        /// </summary>
        Text = -1,
        /// <summary>
        /// Do not snap.
        /// </summary>
        Nothing = 0,
        /// <summary>
        /// Snap to text.
        /// </summary>
        SEText = 1,
        /// <summary>
        /// Snap to lines.
        /// </summary>
        SELine = 2,
        /// <summary>
        /// Snap to primitives.
        /// </summary>
        SEPrimitive = Snap.SELine + Snap.SEText,
        /// <summary>
        /// Snap to vertices.
        /// </summary>
        SEVertex = Snap.SEPrimitive + Snap.SEText,
        /// <summary>
        /// Snap to closed line.
        /// </summary>
        SECloseLine = Snap.SEVertex + Snap.SEText,
        /// <summary>
        /// Snap to allowed objects.
        /// </summary>
        SEAllowList = Snap.SECloseLine + Snap.SEText,
        /// <summary>
        /// Snap to clumps.
        /// </summary>
        SEClump = Snap.SEAllowList + Snap.SEText,
        /// <summary>
        /// Snap to solid.
        /// </summary>
        SESolid = Snap.SEClump + Snap.SEText,
    }

    /// <summary>
    /// Specifies the snap cycle mode.
    /// </summary>
    [Serializable]
    public enum SnapCycle
    {
        /// <summary>
        /// Use the normal mode.
        /// </summary>
        Space,
        /// <summary>
        /// Ignore all selected primitives.
        /// </summary>
        Home,
        /// <summary>
        /// Consider only non-selected primitive to be not ignored.
        /// </summary>
        End,
        /// <summary>
        /// Always put the hit point on left of the primitive.
        /// </summary>
        Left,
        /// <summary>
        /// Always put the hit point on right of the primitive.
        /// </summary>
        Right,
        /// <summary>
        /// Always put the hit point on the positive side of the primitive.
        /// </summary>
        Up,
        /// <summary>
        /// Always put the hit point on the negative side of the primitive.
        /// </summary>
        Down
    }

    /// <summary>
    /// Specifies how a pick returned by GetArg ended. Zero is never returned; it marks a failed call.
    /// </summary>
    [Serializable]
    public enum Snapped
    {
        /// <summary>
        /// A point was picked; the nearest primitive is made current.
        /// </summary>
        Point = 1,
        /// <summary>
        /// The Backspace key ended the pick.
        /// </summary>
        Backspace = 2,
        /// <summary>
        /// The Return key ended the pick, or it was cancelled.
        /// </summary>
        Cancel = 3,
        /// <summary>
        /// A double-click ended the pick.
        /// </summary>
        DoubleClick = 4
    }

    /// <summary>
    /// Specifies which layers are removed when masking layers for slicing.
    /// </summary>
    [Serializable]
    public enum Snip
    {
        /// <summary>
        /// Remove nothing.
        /// </summary>
        DelNone = 0,
        /// <summary>
        /// Remove those above the plane.
        /// </summary>
        DelAbove = 1,
        /// <summary>
        /// Remove those below the plane.
        /// </summary>
        DelBelow = 2,
        /// <summary>
        /// Remove both above and below the plane.
        /// </summary>
        DelBetween = 3
    }

    /// <summary>
    /// Specifies the kind of file a new session is started with.
    /// </summary>
    [Serializable]
    public enum StartFileType
    {
        /// <summary>
        /// Start with a text (command) file.
        /// </summary>
        TextFile = 1
    }

    /// <summary>
    /// Specifies a style type.
    /// </summary>
    [Serializable]
    public enum Style
    {
        /// <summary>
        /// A material style.
        /// </summary>
        Material = 0,
        /// <summary>
        /// A line style.
        /// </summary>
        Linestyle = 1,
        /// <summary>
        /// A symbol style.
        /// </summary>
        Symbol = 2
    }

    /// <summary>
    /// Specifies the system the application runs on.
    /// </summary>
    [Serializable]
    public enum Sys
    {
        /// <summary>
        /// The system type is not known.
        /// </summary>
        Unknown = 0,
        /// <summary>
        /// Windows.
        /// </summary>
        Windows = 1,
        /// <summary>
        /// VMS.
        /// </summary>
        VMS = 2
    }

    /// <summary>
    /// Specifies the type of a toolbar control.
    /// </summary>
    [Serializable]
    public enum TBar
    {
        /// <summary>
        /// A control.
        /// </summary>
        Control = 0,
        /// <summary>
        /// A status message.
        /// </summary>
        StatusMessage = 1,
        /// <summary>
        /// A progress bar.
        /// </summary>
        ProgressBar = 2
    }

    /// <summary>
    /// Specifies the type of a toolbar button.
    /// </summary>
    [Serializable]
    public enum TBarButton
    {
        /// <summary>
        /// A bitmap button.
        /// </summary>
        Bitmap = 0,
        /// <summary>
        /// A toggle button.
        /// </summary>
        Toggle = 1,
        /// <summary>
        /// A checkbox button.
        /// </summary>
        Checkbox = 2,
        /// <summary>
        /// A radio button.
        /// </summary>
        Radio = 3
    }

    /// <summary>
    /// Specifies the orientation of the View Controls.
    /// </summary>
    [Serializable]
    public enum ViewControlOrient
    {
        /// <summary>
        /// Horizontal.
        /// </summary>
        Horizontal = 0,
        /// <summary>
        /// Vertical.
        /// </summary>
        Vertical = 1
    }

    /// <summary>
    /// Specifies the containment constraint of a projection view box.
    /// </summary>
    [Serializable]
    public enum ViewFix
    {
        /// <summary>
        /// Contain the entire box.
        /// </summary>
        Entire = 0,
        /// <summary>
        /// Minimise the view.
        /// </summary>
        Minimise = 1,
        /// <summary>
        /// Keep the view.
        /// </summary>
        View = 2,
        /// <summary>
        /// Maximise the view.
        /// </summary>
        Maximise = 3,
        /// <summary>
        /// Contain the drawing.
        /// </summary>
        Drawing = 4
    }

    /// <summary>
    /// Specifies the changes in effect when the view is nudged.
    /// </summary>
    [Serializable]
    public enum ViewNudge
    {
        /// <summary>
        /// Change all (the default).
        /// </summary>
        ChangeAll = 0,
        /// <summary>
        /// Nudge all (mgs 5.1 and older).
        /// </summary>
        NudgeAll = 1
    }

    /// <summary>
    /// Specifies the dimension mode of a window.
    /// </summary>
    [Serializable]
    public enum WndDimension
    {
        /// <summary>
        /// Two-dimensional.
        /// </summary>
        TwoD = 0,
        /// <summary>
        /// Three-dimensional.
        /// </summary>
        ThreeD = 1,
        /// <summary>
        /// Cycle through the window modes.
        /// </summary>
        System = 2
    }

    /// <summary>
    /// Specifies the projection of a window.
    /// </summary>
    [Serializable]
    public enum WndProjection
    {
        /// <summary>
        /// Orthographic projection (look from point of view).
        /// </summary>
        Orthographic = 0,
        /// <summary>
        /// Camera mode.
        /// </summary>
        Camera = 1
    }
    #endregion  // Enumerations
}
