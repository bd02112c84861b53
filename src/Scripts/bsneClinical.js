// Shared by the clinical pages: messages and key filters.

// Shows the message in the page's message area: divSaveMessage for Info, divErrorMessage for anything else.
function ShowError(kind, message) {
    $('#divSaveMessage, #divErrorMessage').hide();
    $(kind == 'Info' ? '#divSaveMessage' : '#divErrorMessage').text(message).show();
}

// Lets through digits and one dot.
function numDotOnly(event) {
    var key = event.which || event.keyCode;
    if (key < 32) return true;
    var ch = String.fromCharCode(key);
    if (ch == '.') return (event.target.value || '').indexOf('.') < 0;
    return ch >= '0' && ch <= '9';
}
