Partial Public Class Config
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Friend exposes these controls to the whole assembly but not outside it. Because they are
    ''' declared WithEvents, a Handles clause anywhere in this partial class can bind to them.
    ''' Assigning a new instance to one of these fields moves its handlers to the new control, and
    ''' assigning Nothing detaches them.
    ''' </summary>
    Friend WithEvents AN4_E_Channel_Unit As ComboBox
    Friend WithEvents AN3_E_Channel_Unit As ComboBox
    Friend WithEvents lbAN4_E_Channel_Unit As Label
    Friend WithEvents lbAN4_E_Channel_Name As Label
    Friend WithEvents AN4_E_Channel_Name As TextBox
    Friend WithEvents lbAN3_E_Channel_Unit As Label
    Friend WithEvents AN3_E_Channel_Name As TextBox
    Friend WithEvents lbAN3_E_Channel_Name As Label
    Friend WithEvents AN3_E_Range As ComboBox
    Friend WithEvents Label316 As Label
    Friend WithEvents Probe_B_Channel_Name As TextBox
    Friend WithEvents lbProbe_B_Channel_Name As Label
    Friend WithEvents lbProbe_B_Serial_Number As Label
    Friend WithEvents Probe_A_Channel_Name As TextBox
    Friend WithEvents lbProbe_A_Channel_Name As Label
    Friend WithEvents lbProbe_A_Serial_Number As Label
    Friend WithEvents PictureBox104 As PictureBox
    Friend WithEvents On_Failure_Retry_N_Times As ComboBox
    Friend WithEvents Label79 As Label
    Friend WithEvents lbOn_Failure_Retry_N_Times As Label
    Friend WithEvents lbSMTP_Server_Address As Label
    Friend WithEvents NorreLor_Email_Password As TextBox
    Friend WithEvents NorreLor_Email_Account As TextBox
    Friend WithEvents lbNorreLor_Email_Password As Label
    Friend WithEvents lbNorreLor_Email_Account As Label
    ''' <summary>
    ''' The tab pages are WithEvents too, so tab-level events such as Enter can have Handles-based
    ''' handlers in the same way as the individual setting controls.
    ''' </summary>
    Friend WithEvents pgeEmailOut As TabPage
    Friend WithEvents lbNorreLor_ID As Label
    Friend WithEvents pgeTime As TabPage
    Friend WithEvents pgeModSnmp As TabPage
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents Modbus_Byte_Order As ComboBox
    Friend WithEvents lbModbus_Byte_Order As Label
    Friend WithEvents Modbus_Slave_Device_Address As TextBox
    Friend WithEvents Modbus_Register_Start_Address As TextBox
    Friend WithEvents Modbus_TCP_port As TextBox
    Friend WithEvents lbModbus_Slave_Device_Address As Label
    Friend WithEvents lbModbus_Register_Start_Address As Label
    Friend WithEvents lbModbus_TCP_port As Label
    Friend WithEvents SNMP_V3_Security_Level As ComboBox
    Friend WithEvents lbSNMP_V3_Priv_Password As Label
    Friend WithEvents SNMP_V3_Priv_Password As TextBox
    Friend WithEvents lbSNMP_V3_Priv_Protocol As Label
    Friend WithEvents lbSNMP_V3_Auth_Password As Label
    Friend WithEvents SNMP_V3_Auth_Password As TextBox
    Friend WithEvents lbSNMP_V3_Auth_Protocol As Label
    Friend WithEvents lbSNMP_V3_User_Name As Label
    Friend WithEvents SNMP_V3_User_Name As TextBox
    Friend WithEvents lbSNMP_V3_Security_Level As Label
    Friend WithEvents SNMP_Trap_Version As ComboBox
    Friend WithEvents SNMPD_Traps As CheckBox
    Friend WithEvents lbSNMPD_Traps As Label
    Friend WithEvents SNMPD_Polling As CheckBox
    Friend WithEvents lbSNMPD_Polling As Label
    Friend WithEvents SNMP_V1_V2_Community_Name As TextBox
    Friend WithEvents SNMP_Trap_Server As TextBox
    Friend WithEvents SNMP_Port As TextBox
    Friend WithEvents lbSNMP_V1_V2_Community_Name As Label
    Friend WithEvents lbSNMP_Trap_Version As Label
    Friend WithEvents lbSNMP_Trap_Server As Label
    Friend WithEvents lbSNMP_Port As Label
    Friend WithEvents PictureBox103 As PictureBox
End Class
