Public Class InfoForm
    Inherits Form
End Class

Public Class EAI_Manager_Form
    Inherits Form
End Class
