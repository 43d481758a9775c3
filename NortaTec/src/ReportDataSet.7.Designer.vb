Option Strict Off
Option Explicit On

Partial Public Class ReportDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DataRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_FinLouver() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_FinLouverColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_FinLouver' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_FinLouverColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_TT() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_TTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_TT' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_TTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_TM() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_TMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_TM' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_TMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_TubeEnhancement() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_TubeEnhancementColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_TubeEnhancement' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_TubeEnhancementColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_HAND() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_HANDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_HAND' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_HANDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_CASING() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_CASINGColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_CASING' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_CASINGColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_HANDText() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_HANDTextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_HANDText' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_HANDTextColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_DXCircuiting() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_DXCircuitingColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_DXCircuiting' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_DXCircuitingColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_DXCIRTable() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_DXCIRTableColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_DXCIRTable' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_DXCIRTableColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_ACFM() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_ACFMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_ACFM' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_ACFMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_SCFM() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_SCFMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_SCFM' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_SCFMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_CalcSCFM() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_CalcSCFMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_CalcSCFM' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_CalcSCFMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_ALTD() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_ALTDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_ALTD' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_ALTDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_FaceVel() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_FaceVelColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_FaceVel' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_FaceVelColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_APD() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_APDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_APD' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_APDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_EDB() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_EDBColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_EDB' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_EDBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_EWB() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_EWBColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_EWB' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_EWBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_FL() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_FLColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_FL' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_FLColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_CG() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_CGColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_CG' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_CGColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_TGPM() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_TGPMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_TGPM' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_TGPMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_DT() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_DTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_DT' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_DTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_EWT() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_EWTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_EWT' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_EWTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_DP() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_DPColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_DP' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_DPColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_SUCT() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_SUCTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_SUCT' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_SUCTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_SuperHeat() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_SuperHeatColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_SuperHeat' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_SuperHeatColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_LIQT() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_LIQTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_LIQT' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_LIQTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_CONDT() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_CONDTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_CONDT' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_CONDTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_VAPT() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_VAPTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_VAPT' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_VAPTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_BubbleT() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_BubbleTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_BubbleT' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_BubbleTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_STMP() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_STMPColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_STMP' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_STMPColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_STMTemp() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_STMTempColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_STMTemp' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_STMTempColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_STMCondRate() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_STMCondRateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_STMCondRate' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_STMCondRateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_TTH() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_TTHColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_TTH' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_TTHColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_TSH() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_TSHColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_TSH' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_TSHColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_LDB() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_LDBColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_LDB' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_LDBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_LWB() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_LWBColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_LWB' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_LWBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_LWT() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_LWTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_LWT' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_LWTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_FluidVel() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_FluidVelColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_FluidVel' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_FluidVelColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_DUTY() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_DUTYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_DUTY' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_DUTYColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
