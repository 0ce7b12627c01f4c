// Shows a message to the user; kind is 'Warning' or 'Info'.
function ShowError(kind, message) {
    alert(kind + ': ' + message);
}
