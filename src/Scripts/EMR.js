// The site's shared script for its EMR pages: messages, windows, key filters, help words and shortcut keys.
function ShowError(kind, message) {
    alert(kind + ': ' + message);
}

function jAlert(message) {
    alert(message);
}

function openWin(url, name, width, height, modal) {
    return window.open(url, name, 'width=' + width + ',height=' + height + ',resizable=yes,scrollbars=yes');
}

// Lets only digits and a dot into a field (keypress).
function numDotOnly(e) {
    var key = e.which || e.keyCode;
    return key < 32 || (key >= 48 && key <= 57) || key == 46;
}

// Lists the url's "description~code" lines in #divHelp under the input; picking one writes "description~code"
// into the input and fires its change event (the page copies the code into its hidden field), then leaves the description.
function showHelpWord(url, input) {
    $.get(url, function (text) {
        var div = $('#divHelp');
        if (div.length == 0) {
            div = $('<div id="divHelp"></div>').css({ position: 'absolute', zIndex: 1000, backgroundColor: 'white', border: '1px solid gray' }).appendTo('body');
        }
        div.empty();
        $.each(text.split('\n'), function (i, line) {
            if (line == '') return;
            $('<div style="cursor: pointer; padding: 2px 6px;"></div>').text(line.split('~')[0]).appendTo(div).click(function () {
                $(input).val(line).change().val(line.split('~')[0]);
                div.hide();
            });
        });
        var pos = $(input).offset();
        div.css({ left: pos.left, top: pos.top + $(input).outerHeight() }).toggle(div.children().length > 0);
    }, 'text');
}

// Alt+N, T, S, L, R and C click the enabled button of class eventNew, eventEdit, eventSave, eventDelete, eventPreview and eventCancel.
$(document).on('keydown', function (e) {
    var cls = { N: 'eventNew', T: 'eventEdit', S: 'eventSave', L: 'eventDelete', R: 'eventPreview', C: 'eventCancel' }[String.fromCharCode(e.which)];
    if (e.altKey && cls) {
        $('.' + cls + ':enabled').click();
        return false;
    }
});
