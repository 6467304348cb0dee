Partial Class FloorVibrationInterface
    Inherits System.Windows.Forms.Form

    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyBeamPropertiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnalyseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CBSbcos As RalderixCheckBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents RalderixAdvancedPictureBox1 As RalderixAdvancedPictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents RalderixLabel9 As RalderixLabel
    Friend WithEvents RalderixLabel14 As RalderixLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RalderixGroupBox6 As RalderixGroupBox
    Friend WithEvents RalderixButtonOpenProjectDetails As RalderixButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LORVARAButton As System.Windows.Forms.Button
    Friend WithEvents DalrezoButton As System.Windows.Forms.Button
    Friend WithEvents ElvaLorButton As System.Windows.Forms.Button
    Friend WithEvents CBPCladding As RalderixCheckBox
    Friend WithEvents CheckForUpdatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FENVAVIAButton As System.Windows.Forms.Button

    Public Structure DefaultBeamProperties
        Public Type As FVSMain.BeamTypes
        Public Composite As Boolean
        Public SecondaryBeamArrangement As FVSMain.SecondaryBeamArrangements
        Public SecondaryBeamContinuousOverSupport As Boolean
        Public PrimaryEdgeBeamsSupportingCladding As Boolean
    End Structure
    Public Structure DefaultDesignCriteriaProperties
        Public DampingRatioDescription As String
        Public DampingRatio As Double
        Public WeightingRatioDescription As String
        Public Axis As String
    End Structure
    Public Structure DefaultLoadingsProperties
        Public CeilingServicesFinishes As Double
        Public ImposedLoadOccupation As Double
        Public ImposedLoadsPartitions As Double
    End Structure
    Public Structure DefaultRowColumnProperties
        Public Span As Double
        Public Depth As Double
        Public CalculateDeflection As Boolean
        Public Deflection As Double
        Public Top_SectionName As String
        Public Top_Advanced As Boolean
        Public Top_b As Double
        Public Top_h As Double
        Public Top_root As Double
        Public Top_tflange As Double
        Public Top_tweb As Double
        Public Bottom_SectionName As String
        Public Bottom_Advanced As Boolean
        Public Bottom_b As Double
        Public Bottom_h As Double
        Public Bottom_root As Double
        Public Bottom_tflange As Double
        Public Bottom_tweb As Double
    End Structure
    Public Structure DefaultSlabProperties
        Public Type As FVSMain.SlabTypes
        Public ConcreteType As FVSMain.ConcreteTypes
        Public ConstructionType As FVSMain.ConstructionTypes
        Public PlankThickness As Double
        Public PlankWeight As Double
        Public Depth As Double
        Public CalculateDynamicInertia As Boolean
        Public DynamicInertia As Double

        'deck section properties for composite sections
        Public Deck_ap As Double
        Public Deck_hp As Double
        Public Deck_Ixp As Double
        Public Deck_Name As String
        Public Deck_st As Double
        Public Deck_tn As Double
        Public Deck_VoidArea As Double
        Public Deck_wcr As Double
        Public Deck_wt As Double
        Public Deck_wtr As Double
        Public Deck_yp As Double
    End Structure
    Friend WithEvents tbpb As System.Windows.Forms.TextBox
End Class
