Partial Public Class ReportDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class HeaderDataTable
        Inherits Global.System.Data.TypedTableBase(Of HeaderRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent HeaderRowDeleting(Me, New HeaderRowChangeEvent(CType(e.Row,HeaderRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveHeaderRow(ByVal row As HeaderRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As ReportDataSet = New ReportDataSet()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "HeaderDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class DataDataTable
        Inherits Global.System.Data.TypedTableBase(Of DataRow)
        
        Private columnACD_JobName As Global.System.Data.DataColumn
        
        Private columnACD_JobOrderDate As Global.System.Data.DataColumn
        
        Private columnACD_Manufacturer As Global.System.Data.DataColumn
        
        Private columnACD_ID As Global.System.Data.DataColumn
        
        Private columnACD_SERIAL As Global.System.Data.DataColumn
        
        Private columnACD_CoilType As Global.System.Data.DataColumn
        
        Private columnACD_MODEL As Global.System.Data.DataColumn
        
        Private columnACD_CHO As Global.System.Data.DataColumn
        
        Private columnACD_QT As Global.System.Data.DataColumn
        
        Private columnACD_CH As Global.System.Data.DataColumn
        
        Private columnACD_CL As Global.System.Data.DataColumn
        
        Private columnACD_Row As Global.System.Data.DataColumn
        
        Private columnACD_CTYP As Global.System.Data.DataColumn
        
        Private columnACD_FPI As Global.System.Data.DataColumn
        
        Private columnACD_SER As Global.System.Data.DataColumn
        
        Private columnACD_YF As Global.System.Data.DataColumn
        
        Private columnACD_FM As Global.System.Data.DataColumn
        
        Private columnACD_TUBEDIA As Global.System.Data.DataColumn
        
        Private columnACD_FFO As Global.System.Data.DataColumn
        
        Private columnACD_FFI As Global.System.Data.DataColumn
        
        Private columnACD_FinType As Global.System.Data.DataColumn
        
        Private columnACD_FinLouver As Global.System.Data.DataColumn
        
        Private columnACD_TT As Global.System.Data.DataColumn
        
        Private columnACD_TM As Global.System.Data.DataColumn
        
        Private columnACD_TubeEnhancement As Global.System.Data.DataColumn
        
        Private columnACD_HAND As Global.System.Data.DataColumn
        
        Private columnACD_CASING As Global.System.Data.DataColumn
        
        Private columnACD_HANDText As Global.System.Data.DataColumn
        
        Private columnACD_DXCircuiting As Global.System.Data.DataColumn
        
        Private columnACD_DXCIRTable As Global.System.Data.DataColumn
        
        Private columnACD_ACFM As Global.System.Data.DataColumn
        
        Private columnACD_SCFM As Global.System.Data.DataColumn
        
        Private columnACD_CalcSCFM As Global.System.Data.DataColumn
        
        Private columnACD_ALTD As Global.System.Data.DataColumn
        
        Private columnACD_FaceVel As Global.System.Data.DataColumn
        
        Private columnACD_APD As Global.System.Data.DataColumn
        
        Private columnACD_EDB As Global.System.Data.DataColumn
        
        Private columnACD_EWB As Global.System.Data.DataColumn
        
        Private columnACD_FL As Global.System.Data.DataColumn
        
        Private columnACD_CG As Global.System.Data.DataColumn
        
        Private columnACD_TGPM As Global.System.Data.DataColumn
        
        Private columnACD_DT As Global.System.Data.DataColumn
        
        Private columnACD_EWT As Global.System.Data.DataColumn
        
        Private columnACD_DP As Global.System.Data.DataColumn
        
        Private columnACD_SUCT As Global.System.Data.DataColumn
        
        Private columnACD_SuperHeat As Global.System.Data.DataColumn
        
        Private columnACD_LIQT As Global.System.Data.DataColumn
        
        Private columnACD_CONDT As Global.System.Data.DataColumn
        
        Private columnACD_VAPT As Global.System.Data.DataColumn
        
        Private columnACD_BubbleT As Global.System.Data.DataColumn
        
        Private columnACD_STMP As Global.System.Data.DataColumn
        
        Private columnACD_STMTemp As Global.System.Data.DataColumn
        
        Private columnACD_STMCondRate As Global.System.Data.DataColumn
        
        Private columnACD_TTH As Global.System.Data.DataColumn
        
        Private columnACD_TSH As Global.System.Data.DataColumn
        
        Private columnACD_LDB As Global.System.Data.DataColumn
        
        Private columnACD_LWB As Global.System.Data.DataColumn
        
        Private columnACD_LWT As Global.System.Data.DataColumn
        
        Private columnACD_FluidVel As Global.System.Data.DataColumn
        
        Private columnACD_DUTY As Global.System.Data.DataColumn
        
        Private columnACD_PASS As Global.System.Data.DataColumn
        
        Private columnACD_CQTY As Global.System.Data.DataColumn
        
        Private columnACD_CONN As Global.System.Data.DataColumn
        
        Private columnACD_CCON As Global.System.Data.DataColumn
        
        Private columnACD_CCQT As Global.System.Data.DataColumn
        
        Private columnACD_Cir As Global.System.Data.DataColumn
        
        Private columnACD_CIRLoad As Global.System.Data.DataColumn
        
        Private columnACD_Notes As Global.System.Data.DataColumn
        
        Private columnACD_rQdsQcds As Global.System.Data.DataColumn
        
        Private columnACD_GLIDEi As Global.System.Data.DataColumn
        
        Private columnACD_Ntsc As Global.System.Data.DataColumn
        
        Private columnACD_Qsub As Global.System.Data.DataColumn
        
        Private columnACD_Ncsc As Global.System.Data.DataColumn
        
        Private columnACD_DelPrsc As Global.System.Data.DataColumn
        
        Private columnACD_Trq10 As Global.System.Data.DataColumn
        
        Private columnACD_AmtSubcooling As Global.System.Data.DataColumn
        
        Private columnACD_DelPrCoil As Global.System.Data.DataColumn
        
        Private columnACD_Qcoil As Global.System.Data.DataColumn
        
        Private columnACD_OutConnLL As Global.System.Data.DataColumn
        
        Private columnACD_OutConnDL As Global.System.Data.DataColumn
        
        Private columnACD_OutConnHG As Global.System.Data.DataColumn
        
        Private columnACD_CoilRefCharge As Global.System.Data.DataColumn
        
        Private columnACD_TotalRefCharge As Global.System.Data.DataColumn
        
        Private columnACD_FloodRefCharge As Global.System.Data.DataColumn
        
        Private columnACD_FinConfiguration As Global.System.Data.DataColumn
        
        Private columnACD_TubeConstruction As Global.System.Data.DataColumn
        
        Private columnACD_TubeSpacing As Global.System.Data.DataColumn
        
        Private columnACD_CQTY_2 As Global.System.Data.DataColumn
        
        Private columnACD_CONN_2 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_USER As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_CoilName As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_FaceArea As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_CoilSplitMsg As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_Company As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_ACFM As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_ACFM_TITLE As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_FL_NAME As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_TM_NAME As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_FM_NAME As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_SCFM_CORRECTION As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_FFI As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_FFI_TITLE As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_HAND_TITLE As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_CircuitTable As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_CIRCUIT_TYPE As Global.System.Data.DataColumn
        
        Private _columnBRAROTIA_HGB1_4 As Global.System.Data.DataColumn
        
        Private _columnBRAROTIA_FEEDS1_4 As Global.System.Data.DataColumn
        
        Private _columnBRAROTIA_PERC1_4 As Global.System.Data.DataColumn
        
        Private _columnBRAROTIA_SUCTION1_4 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_FLUIDTITLE As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_FaceVelocity As Global.System.Data.DataColumn
        
        Private columnACD_Note1 As Global.System.Data.DataColumn
        
        Private columnACD_Note2 As Global.System.Data.DataColumn
        
        Private columnACD_Note3 As Global.System.Data.DataColumn
        
        Private columnACD_Note4 As Global.System.Data.DataColumn
        
        Private columnACD_Note5 As Global.System.Data.DataColumn
        
        Private columnACD_Note6 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_TONS1 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_TONS2 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_TONS3 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_TONS4 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_PERC1 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_PERC2 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_PERC3 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_PERC4 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_FEEDS1 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_FEEDS2 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_FEEDS3 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_FEEDS4 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_SUCTION1 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_SUCTION2 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_SUCTION3 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_SUCTION4 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_HGB1 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_HGB2 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_HGB3 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_HGB4 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_CIRCAP As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_GPM_TITLE As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_ROWS_FPI_TITLE As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_REFCHARGE1 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_REFCHARGE2 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_REFCHARGE3 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_REFCHARGE4 As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_REFCHARGE_TITLE As Global.System.Data.DataColumn
        
        Private columnBRAROTIA_SUCTION_TITLE As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "Data"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_JobNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_JobName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_JobOrderDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_JobOrderDate
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_ManufacturerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_Manufacturer
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_SERIALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_SERIAL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_CoilTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_CoilType
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_MODELColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_MODEL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_CHOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_CHO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_QTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_QT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_CHColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_CH
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_CLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_CL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_RowColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_Row
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_CTYPColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_CTYP
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_FPIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_FPI
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_SERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_SER
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_YFColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_YF
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_FMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_FM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_TUBEDIAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_TUBEDIA
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_FFOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_FFO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_FFIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_FFI
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_FinTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_FinType
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_FinLouverColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_FinLouver
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_TTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_TT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_TMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_TM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_TubeEnhancementColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_TubeEnhancement
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_HANDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_HAND
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_CASINGColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_CASING
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_HANDTextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_HANDText
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_DXCircuitingColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_DXCircuiting
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_DXCIRTableColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_DXCIRTable
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_ACFMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_ACFM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_SCFMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_SCFM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_CalcSCFMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_CalcSCFM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_ALTDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_ALTD
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_FaceVelColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_FaceVel
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_APDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_APD
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_EDBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_EDB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_EWBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_EWB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_FLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_FL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_CGColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_CG
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_TGPMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_TGPM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_DTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_DT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_EWTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_EWT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_DPColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_DP
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_SUCTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_SUCT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_SuperHeatColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_SuperHeat
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_LIQTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_LIQT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_CONDTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_CONDT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_VAPTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_VAPT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_BubbleTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_BubbleT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ACD_STMPColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACD_STMP
            End Get
        End Property
        
    End Class
    
End Class
