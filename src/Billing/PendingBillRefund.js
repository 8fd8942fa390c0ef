// The pending bill refund page's browser side. The handlers are bound to the document, so they
// still work after the UpdatePanel has refreshed its content.

// Called after each bind of the grid.
function SetDatatable() {
    $('[name$="$btnRefreshReturn"]').show();
    $('[name$="$btnCancelRefund"]').toggle($('[name$="$chkRefundCancel"]').length > 0);
}

// ASP.NET AJAX calls pageLoad after every full and partial load. The UpdatePanel's new content
// hides the buttons again, so they are shown whenever the grid still lists rows.
function pageLoad() {
    if ($('[name$="$chkRefundCancel"]').length > 0) SetDatatable();
}

// Called after a missing-date warning.
function ShowdatePicker() {
    $('.floatRight').show();
    $('[name$="$txtSearchFromdate"], [name$="$txtSearchToDate"]').filter(function () {
        return this.value === '';
    }).first().focus();
}

$(document).on('click', '[name$="$ChkAll"]', function () {
    $('[name$="$chkRefundCancel"]').prop('checked', this.checked);
});

$(document).on('click', '[name$="$btnClearSearch"]', function () {
    $('[name$="$txtSearchFromdate"], [name$="$txtSearchToDate"], [name$="$txtSearchPatientID"], [name$="$txtSearchPatientName"]').val('');
});

// Cancel posts the Remark and the selected Reason in the hidden fields that the server reads.
$(document).on('click', '[name$="$btnCancelRefund"]', function () {
    $('[name$="$hdnreason"]').val($('[name$="$txtreason"]').val());
    $('[name$="$hdnauthcode"]').val($('[name$="$DdlAuthority"]').val());
});
