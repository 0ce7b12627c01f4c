// Scripts of the room booking form (IP/RoomBooking.aspx). The form's fields are replaced by each
// partial postback, so their events are bound on the document.
var roomTypes = {};

function DrawPicker() {
    $('#txtResDate').datetimepicker({ timepicker: false, format: 'd/m/Y' });
}

// A patient was found: the reservation date is today where none is given.
function dateLoad() {
    if ($('#txtResDate').val() == '') {
        var d = new Date();
        $('#txtResDate').val(('0' + d.getDate()).slice(-2) + '/' + ('0' + (d.getMonth() + 1)).slice(-2) + '/' + d.getFullYear());
    }
}

// The hospital's room types, code: description, offered in txtRoomType.
function SetRoomTypes(list) {
    roomTypes = list;
    var options = $('<datalist id="roomTypeList"></datalist>').appendTo('body');
    $.each(list, function (code, desc) { $('<option></option>').val(desc).appendTo(options); });
}

$(document).on('focusin', '#txtRoomType', function () {
    $(this).attr('list', 'roomTypeList');
});

$(document).on('input change', '#txtRoomType', function () {
    var text = $(this).val(), picked = '';
    $.each(roomTypes, function (code, desc) { if (desc == text) picked = code; });
    $('#HdRoomtypeCode').val(picked);
});

$(document).on('keydown', '#txtPatientNo', function (e) {
    if (e.which == 13) {
        e.preventDefault();
        this.blur();
    }
});

$(document).on('focusout', '#txtPatientNo', function () {
    if ($.trim(this.value) != '') {
        $('#hdPatNo').val(this.value);
        $('#btnPatName').click();
    }
});

$(document).on('click', '#btnClose', function (e) {
    e.preventDefault();
    history.back();
});
