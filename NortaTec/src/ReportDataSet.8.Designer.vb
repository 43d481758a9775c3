Partial Public Class ReportDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DataRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_PASS() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_PASSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_PASS' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_PASSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_CQTY() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_CQTYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_CQTY' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_CQTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_CONN() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_CONNColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_CONN' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_CONNColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_CCON() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_CCONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_CCON' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_CCONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_CCQT() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_CCQTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_CCQT' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_CCQTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_Cir() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_CirColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_Cir' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_CirColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_CIRLoad() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_CIRLoadColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_CIRLoad' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_CIRLoadColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_Notes() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_NotesColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_Notes' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_NotesColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_rQdsQcds() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_rQdsQcdsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_rQdsQcds' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_rQdsQcdsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_GLIDEi() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_GLIDEiColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_GLIDEi' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_GLIDEiColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_Ntsc() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_NtscColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_Ntsc' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_NtscColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_Qsub() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_QsubColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_Qsub' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_QsubColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_Ncsc() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_NcscColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_Ncsc' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_NcscColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_DelPrsc() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_DelPrscColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_DelPrsc' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_DelPrscColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_Trq10() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_Trq10Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_Trq10' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_Trq10Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_AmtSubcooling() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_AmtSubcoolingColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_AmtSubcooling' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_AmtSubcoolingColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_DelPrCoil() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_DelPrCoilColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_DelPrCoil' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_DelPrCoilColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_Qcoil() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_QcoilColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_Qcoil' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_QcoilColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_OutConnLL() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_OutConnLLColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_OutConnLL' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_OutConnLLColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_OutConnDL() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_OutConnDLColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_OutConnDL' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_OutConnDLColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_OutConnHG() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_OutConnHGColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_OutConnHG' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_OutConnHGColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_CoilRefCharge() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_CoilRefChargeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_CoilRefCharge' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_CoilRefChargeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_TotalRefCharge() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_TotalRefChargeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_TotalRefCharge' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_TotalRefChargeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_FloodRefCharge() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_FloodRefChargeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_FloodRefCharge' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_FloodRefChargeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_FinConfiguration() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_FinConfigurationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_FinConfiguration' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_FinConfigurationColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_TubeConstruction() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_TubeConstructionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_TubeConstruction' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_TubeConstructionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_TubeSpacing() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_TubeSpacingColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_TubeSpacing' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_TubeSpacingColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_CQTY_2() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_CQTY_2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_CQTY_2' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_CQTY_2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_CONN_2() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_CONN_2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_CONN_2' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_CONN_2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_USER() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_USERColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_USER' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_USERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_CoilName() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_CoilNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_CoilName' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_CoilNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_FaceArea() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_FaceAreaColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_FaceArea' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_FaceAreaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_CoilSplitMsg() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_CoilSplitMsgColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_CoilSplitMsg' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_CoilSplitMsgColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_Company() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_CompanyColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_Company' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_CompanyColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_ACFM() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_ACFMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_ACFM' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_ACFMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_ACFM_TITLE() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_ACFM_TITLEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_ACFM_TITLE' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_ACFM_TITLEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_FL_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_FL_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_FL_NAME' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_FL_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_TM_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_TM_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_TM_NAME' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_TM_NAMEColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
