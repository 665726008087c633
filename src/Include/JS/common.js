// Shows a warning or error message to the user; the page's server code sends calls to it.
function ShowError(title, message) {
    alert(title + ': ' + message);
}
