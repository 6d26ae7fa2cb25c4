Public Class Form_Explanation
    'The FAQ window opened from the welcome page's "Frequently Asked Questions" link.
    'Its read-only text is set in Form_Explanation.Designer.vb.
End Class
