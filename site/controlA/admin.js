// Client functions that the admin pages' server-built HTML calls.
// SetData(query, action): the list links' "Sửa"/"Xóa"; goes to Admin.aspx?<query>, asking first before a delete.
function SetData(query, action) {
  if (action == 'del' && !confirm('Bạn có chắc chắn muốn xóa?')) return;
  window.location.href = 'Admin.aspx?' + query;
}
// Loadform(query): the editors' "Quay lại"/"Thêm mới" buttons; goes to Admin.aspx<query>.
function Loadform(query) {
  window.location.href = 'Admin.aspx' + query;
}
