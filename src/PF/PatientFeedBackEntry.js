// Scripts that the feedback entry page's server code calls: messages, the questions grid, Print and Close.
function ShowError(title, message) {
    $(function () {
        $('<div></div>').text(message).dialog({
            title: title, modal: true,
            buttons: { OK: function () { $(this).dialog('close'); } }
        });
    });
}

function ShowSuccess() {
    ShowError('Success', 'Patient Feedback saved successfully.');
}

function SetDatatable() {
    $(function () {
        $('#grdOptions').DataTable({ ordering: false, paging: false });
    });
}

$(document).on('click', '#hidPrint', function () {
    window.print();
    if ($('#hdnType').val() === 'SaveAndPrint') {
        window.location.href += (window.location.search ? '&' : '?') + 'TYPE=SaveAndPrint';
    }
});

$(document).on('click', '#CloseButton', function () {
    window.parent.$('#CallingPageDiv').dialog('close');
});
