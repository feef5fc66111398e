// Posts the excuse form of ozur_durumu_rtf.aspx with what the program has just set in it.
function listele() {
    document.getElementById('ctl00_ContentPlaceHolder1_Button1').click();
}
