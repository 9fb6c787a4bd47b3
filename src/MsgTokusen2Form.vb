' TODO(issue 7): declared for the build only; the form itself is written under its issue.
Friend Class MsgTokusen2Form
    Inherits Form


End Class
