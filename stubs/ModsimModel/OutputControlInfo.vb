' Stand-in for the model library's output settings (the maker's own library, not to be had): one
' shared flag for each output the library reads, all on until the caller turns one off.

Public Class OutputControlInfo
    Public Shared dem_output As Boolean = True
    Public Shared demand As Boolean = True
    Public Shared surf_in As Boolean = True
    Public Shared gw_in As Boolean = True
    Public Shared dem_sht As Boolean = True
    Public Shared hydroState As Boolean = True
    Public Shared res_output As Boolean = True
    Public Shared stor_beg As Boolean = True
    Public Shared stor_end As Boolean = True
    Public Shared stor_trg As Boolean = True
    Public Shared elev_end As Boolean = True
    Public Shared pump_in As Boolean = True
    Public Shared gwater As Boolean = True
    Public Shared dws_rel As Boolean = True
    Public Shared pump_out As Boolean = True
    Public Shared spills As Boolean = True
    Public Shared ups_rel As Boolean = True
    Public Shared hydra_Cap As Boolean = True
    Public Shared seepage As Boolean = True
    Public Shared head_avg As Boolean = True
    Public Shared evp_loss As Boolean = True
    Public Shared powr_avg As Boolean = True
    Public Shared powr_pk As Boolean = True
    Public Shared pwr_2nd As Boolean = True
    Public Shared flo_flow As Boolean = True
    Public Shared loss As Boolean = True
    Public Shared natflow As Boolean = True
    Public Shared l_Max As Boolean = True
    Public Shared l_Min As Boolean = True
    Public Shared acc_output As Boolean = True
    Public Shared stgl As Boolean = True
    Public Shared acrl As Boolean = True
    Public Shared nonStorage_output As Boolean = True
    Public Shared Inflow As Boolean = True
    Public Shared Flow_Thru As Boolean = True
    Public Shared Rout_Ret As Boolean = True
    Public Shared gw_output As Boolean = True
End Class
