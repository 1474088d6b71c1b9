// Client functions that the storefront's server-built HTML calls (Index.aspx includes this file).
// field(scope, name): the element whose id is name, or ends with "_" + name (the controls' client ids, e.g. ctl04_txtName).
function field(scope, name) {
  return scope.querySelector('[id="' + name + '"], [id$="_' + name + '"]');
}
// showhide(id): the category tree's and the agents list's titles; opens or closes the block under them.
function showhide(id) {
  var e = document.getElementById(id);
  if (e) e.style.display = e.style.display == 'none' ? '' : 'none';
  return false;
}
// OpenStore(): the product page's "Mua hàng" link and "Đóng cửa sổ" button; opens or closes the order form.
function OpenStore() {
  var d = document.getElementsByName('divSendData')[0];
  if (d) showhide(d.id);
}
// viewproduct(name, url): a product picture's zoom page in a window of its own.
function viewproduct(name, url) {
  window.open(url, name, 'width=700,height=600,resizable=yes,scrollbars=yes');
}
// linkdweb(): the left column's web-link list; opens the chosen site (the first entry is the list's caption).
function linkdweb() {
  var s = field(document, 'selLinkWeb');
  if (s && s.selectedIndex > 0) window.open(s.value);
}
// CheckNum1(value), CheckNum(value): the page boxes; a page number is digits only.
function CheckNum1(value) {
  return /^[0-9]+$/.test(value);
}
var CheckNum = CheckNum1;
// ddrivetipMK(html, width), hideddrivetipMK(): a product's larger picture beside the mouse while it is over the small one.
var tipBox;
function ddrivetipMK(html, width) {
  if (!tipBox) {
    tipBox = document.createElement('div');
    tipBox.style.cssText = 'position:absolute;z-index:100;background:#fff;border:1px solid #999;padding:2px';
    document.body.appendChild(tipBox);
    document.addEventListener('mousemove', function (e) {
      tipBox.style.left = e.pageX + 12 + 'px';
      tipBox.style.top = e.pageY + 12 + 'px';
    });
  }
  var e = window.event;
  if (e) { tipBox.style.left = e.pageX + 12 + 'px'; tipBox.style.top = e.pageY + 12 + 'px'; }
  tipBox.innerHTML = html;
  tipBox.style.width = width ? width + 'px' : '';
  tipBox.style.display = 'block';
}
function hideddrivetipMK() {
  if (tipBox) tipBox.style.display = 'none';
}
// Tip(text): a product or category name beside the mouse, gone when the mouse leaves the link.
function Tip(text) {
  ddrivetipMK(text);
  var t = window.event && window.event.currentTarget;
  if (t && !t.onmouseout) t.onmouseout = hideddrivetipMK;
}
// CK(form): the send buttons' check before the postback on the real-estate request (told by its field txtDCBDS) and
// the product page's order form (the contact form and checkout write their own): the fields each requires, in order,
// with its own messages; then the phone and mail formats where the form has them.
function CK(form) {
  form = form || document.forms[0];
  var need = field(form, 'txtDCBDS') ? [['txtName', 'Bạn chưa nhập mục: Họ và Tên!'], ['txtTel', 'Bạn chưa nhập mục: Số Điện Thoại!'], ['txtK', 'Bạn chưa nhập mã kiểm tra!']]
    : [['txtName', 'Bạn chưa nhập Tên'], ['txtAddress', 'Bạn chưa nhập Địa Chỉ'], ['txtTel', 'Bạn chưa nhập Số Điện Thoại'], ['txtK', 'Bạn chưa nhập mã kiểm tra']];
  for (var i = 0; i < need.length; i++) {
    var e = field(form, need[i][0]);
    if (e && e.value.replace(/\s/g, '') == '') { alert(need[i][1]); e.focus(); return false; }
  }
  var phone = field(form, 'txtTel'), mail = field(form, 'txtMail');
  if (phone && phone.value != '' && !/^[0-9 .()+-]+$/.test(phone.value)) { alert('Số điện thoại không hợp lệ'); phone.focus(); return false; }
  if (mail && mail.value != '' && !/^[^@\s]+@[^@\s]+\.[^@\s]+$/.test(mail.value)) { alert('Địa chỉ mail không hợp lệ'); mail.focus(); return false; }
  return true;
}
