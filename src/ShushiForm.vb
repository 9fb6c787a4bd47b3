' TODO(issue 8): declared for the build only; the form itself is written under its issue.
Friend Class ShushiForm
    Inherits Form


End Class
