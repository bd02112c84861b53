// The dialysis request page in the browser: date pickers, pick lists and the list of previous requests.

// Each pick list: the lookup list it reads, and the hidden field that takes the picked entry's code.
var pickLists = {
    txt_frequency: ['frequency', 'hidDialFrequency'],
    txt_dialysisType: ['dialysistype', 'hidDialysisType'],
    txt_dialysateType: ['dialysatetype', 'hidDialysateType'],
    txt_AntiCoag: ['anticoagulant', 'hidAnticoagulant'],
    txt_AntiCoagType: ['anticoagulanttype', 'hidAntiCoagType']
};

function DrawPicker() {
    $('.dateclass').datepicker({ dateFormat: 'dd/mm/yy', changeMonth: true, changeYear: true });
}

// A ticked history box keeps its date field enabled after a postback.
function EnableControls() {
    $('.chkclass:checked').each(function () {
        $('[data-for="' + this.id + '"]').prop('disabled', false);
    });
}

function CloseDocOrderDiv() {
    $('#PrescDateDiv').hide();
}

function ExpandCollapseDocoder(el) {
    $(el).closest('#PrescDateDiv').find('.chklstnew').toggle();
}

// ASP.NET AJAX calls pageLoad after the first load and after every partial postback, which renders the fields anew.
function pageLoad() {
    $.each(pickLists, function (id, list) {
        $('#' + id).devbridgeAutocomplete({
            serviceUrl: 'Lookup.ashx',
            params: { list: list[0] },
            minChars: 0,
            noCache: true,
            onSearchStart: function (params) { params.ac = $('#hidAnticoagulant').val(); },
            onSelect: function (entry) {
                $('#' + list[1]).val(entry.data);
                if (id == 'txt_AntiCoag') {
                    $('#txt_AntiCoagType').val('').prop('disabled', false);
                    $('#hidAntiCoagType').val('');
                }
            }
        });
    });
}

$(document).on('click', '#lblPresc', function () {
    $('#PrescDateDiv').show();
});
$(document).on('click', '#btnClosePresc', CloseDocOrderDiv);
$(document).on('click', '#PrescDateDiv li', function () {
    $('#hdndpSlno').val($(this).attr('data-dpslno'));
    $('#hdnopnkey').val($(this).attr('data-opnkey'));
    CloseDocOrderDiv();
    $('#btnLoad').click();
});
