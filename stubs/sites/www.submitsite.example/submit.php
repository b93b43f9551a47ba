<html>
<head><title>Submit your software</title></head>
<body>
<form method="post" action="submit.php">
PAD URL: <input type="text" id="padurl" name="padurl">
E-mail: <input type="text" id="email_log" name="email_log">
Backlink: <input type="text" id="form_input_login_username" name="form_input_login_username">
<input type="submit" value="Submit">
</form>
</body>
</html>
