<%@ Page Language="VB" Inherits="_Default" %>
<meta charset="utf-8">
<ul>
    <li>电视剧 <% getTvFolderSize() %> GB</li>
    <li>电影 <% getMovieFolderSize() %> GB</li>
    <% writeLoginStatus() %>
</ul>
