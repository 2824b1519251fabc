' Placeholders for dialogs whose issues have not brought them in yet; each is deleted here when
' its real form is written.
