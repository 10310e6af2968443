Partial Public Class tala_frosh_kharid_daryaft_pardakht

End Class
