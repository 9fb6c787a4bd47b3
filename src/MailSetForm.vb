' TODO(issue 6): declared for the build only; the form itself is written under its issue.
Friend Class MailSetForm
    Inherits Form


End Class
