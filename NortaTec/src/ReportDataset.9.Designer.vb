Option Strict Off
Option Explicit On

Partial Public Class ReportDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DataRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_FM_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_FM_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_FM_NAME' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_FM_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_SCFM_CORRECTION() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_SCFM_CORRECTIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_SCFM_CORRECTION' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_SCFM_CORRECTIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_FFI() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_FFIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_FFI' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_FFIColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_FFI_TITLE() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_FFI_TITLEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_FFI_TITLE' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_FFI_TITLEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_HAND_TITLE() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_HAND_TITLEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_HAND_TITLE' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_HAND_TITLEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_CircuitTable() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_CircuitTableColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_CircuitTable' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_CircuitTableColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_CIRCUIT_TYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_CIRCUIT_TYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_CIRCUIT_TYPE' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_CIRCUIT_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property _BRAROTIA_HGB1_4() As String
            Get
                Try 
                    Return CType(Me(Me.tableData._BRAROTIA_HGB1_4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_HGB1-4' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData._BRAROTIA_HGB1_4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property _BRAROTIA_FEEDS1_4() As String
            Get
                Try 
                    Return CType(Me(Me.tableData._BRAROTIA_FEEDS1_4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_FEEDS1-4' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData._BRAROTIA_FEEDS1_4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property _BRAROTIA_PERC1_4() As String
            Get
                Try 
                    Return CType(Me(Me.tableData._BRAROTIA_PERC1_4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_PERC1-4' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData._BRAROTIA_PERC1_4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property _BRAROTIA_SUCTION1_4() As String
            Get
                Try 
                    Return CType(Me(Me.tableData._BRAROTIA_SUCTION1_4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_SUCTION1-4' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData._BRAROTIA_SUCTION1_4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_FLUIDTITLE() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_FLUIDTITLEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_FLUIDTITLE' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_FLUIDTITLEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_FaceVelocity() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_FaceVelocityColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_FaceVelocity' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_FaceVelocityColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_Note1() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_Note1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_Note1' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_Note1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_Note2() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_Note2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_Note2' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_Note2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_Note3() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_Note3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_Note3' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_Note3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_Note4() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_Note4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_Note4' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_Note4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_Note5() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_Note5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_Note5' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_Note5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACD_Note6() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.ACD_Note6Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACD_Note6' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.ACD_Note6Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_TONS1() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_TONS1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_TONS1' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_TONS1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_TONS2() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_TONS2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_TONS2' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_TONS2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_TONS3() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_TONS3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_TONS3' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_TONS3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_TONS4() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_TONS4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_TONS4' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_TONS4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_PERC1() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_PERC1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_PERC1' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_PERC1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_PERC2() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_PERC2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_PERC2' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_PERC2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_PERC3() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_PERC3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_PERC3' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_PERC3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_PERC4() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_PERC4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_PERC4' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_PERC4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_FEEDS1() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_FEEDS1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_FEEDS1' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_FEEDS1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_FEEDS2() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_FEEDS2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_FEEDS2' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_FEEDS2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_FEEDS3() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_FEEDS3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_FEEDS3' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_FEEDS3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_FEEDS4() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_FEEDS4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_FEEDS4' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_FEEDS4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_SUCTION1() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_SUCTION1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_SUCTION1' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_SUCTION1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_SUCTION2() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_SUCTION2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_SUCTION2' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_SUCTION2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_SUCTION3() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_SUCTION3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_SUCTION3' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_SUCTION3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_SUCTION4() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_SUCTION4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_SUCTION4' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_SUCTION4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_HGB1() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_HGB1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_HGB1' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_HGB1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_HGB2() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_HGB2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_HGB2' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_HGB2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BRAROTIA_HGB3() As String
            Get
                Try 
                    Return CType(Me(Me.tableData.BRAROTIA_HGB3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BRAROTIA_HGB3' in table 'Data' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableData.BRAROTIA_HGB3Column) = value
            End Set
        End Property
        
    End Class
    
End Class
