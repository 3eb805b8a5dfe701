Public Class frmSenhaNova
    ' Only takes the new password twice; the caller (Senha de acesso) checks and saves it.
End Class
